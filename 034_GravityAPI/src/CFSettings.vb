' Shows and edits add-in settings kept under HKEY_CURRENT_USER, keyed by the add-in version:
' whether to show preview images, and a family base path that can be overridden. On load,
' GetRegValues reads the registry into fields, and SetValues then pushes those fields into the
' controls. The override checkbox and the folder browser both change the fields and then call
' SetValues again to refresh the display. OK writes the control states back to the registry, while
' Cancel only closes. AddinVersion must be assigned before the form loads, because it picks the
' registry location and the preview default.
Option Compare Text
Imports Autodesk.Revit.UI
Imports Gravity.WIN.Common.RegistreUtils
Public Class CFSettings
#Region " Variables "
    Private m_FormLoaded As Boolean
    Private m_UsePathBaseFamilyOther As Boolean
    Private m_PathBaseFamilyGravity As String
    Private m_PathBaseFamilyOther As String
    Private m_AddinVersion As String
#End Region
#Region " Handle Form Event"
    ''' <summary>
    ''' GetRegValues must run before SetValues, which reads the fields it fills. m_FormLoaded is set
    ''' last so that the CheckedChanged event raised when SetValues ticks the override box is
    ''' ignored.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        GetRegValues()
        SetValues()
        m_FormLoaded = True
    End Sub
#End Region
#Region " Propriétés "
    Public Property AddinVersion() As String
        Get
            Return m_AddinVersion
        End Get
        Set(value As String)
            m_AddinVersion = value
        End Set
    End Property
    Public Property ShowPreviewImage() As Boolean
        Get
            Return Me.CkPreviewImage.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.CkPreviewImage.Checked = value
        End Set
    End Property

#End Region
#Region " Handle Registre "
    Private Sub SetRegValues()
        CsRegistre.SetRegBool(Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "SETTINGS", "ShowPreviewImage", Me.CkPreviewImage.Checked, False)
        ' When the override is unchecked, the box shows the Gravity path, so that is the text
        ' saved under PathBaseFamiliesSystem.
        CsRegistre.SetRegSZ(Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "ROUTINGPREFERENCE", "PathBaseFamiliesSystem", Me.ChpPathBaseFamiliesSystem.Text, False)
        CsRegistre.SetRegBool(Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "ROUTINGPREFERENCE", "UsePathBaseFamilyOther", Me.CkUsePathBaseFamilyOther.Checked, False)
    End Sub

    Private Sub GetRegValues()
        Dim DefShowImagePreview As Boolean = False
        ' Sets the default used only when no registry value exists. For example, "2023" gives
        ' False, while "2024" or any other version gives True.
        Select Case Me.m_AddinVersion
            Case "2023"
                DefShowImagePreview = False
            Case "2024"
                DefShowImagePreview = True
            Case Else
                DefShowImagePreview = True
        End Select


        Me.CkPreviewImage.Checked = CsRegistre.GetRegBool(Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "SETTINGS", "ShowPreviewImage", DefShowImagePreview)
        m_UsePathBaseFamilyOther = CsRegistre.GetRegBool(Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "ROUTINGPREFERENCE", "UsePathBaseFamilyOther", False)
        ' The Gravity path is read from the FAMILIES key, which this form never writes. Both paths
        ' fall back to the same GetFamilyBasePath result.
        m_PathBaseFamilyGravity = CsRegistre.GetRegSZ(Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "FAMILIES", "GravityFamilyBasePath", Gravity.WIN.Common.FilesFolders.FileFolderAppUtils.GetFamilyBasePath(m_AddinVersion, True), False)
        m_PathBaseFamilyOther = CsRegistre.GetRegSZ(Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "ROUTINGPREFERENCE", "PathBaseFamiliesSystem", Gravity.WIN.Common.FilesFolders.FileFolderAppUtils.GetFamilyBasePath(m_AddinVersion, True), False)
    End Sub

#End Region
#Region "Sets Values "

    ''' <summary>
    ''' If the override is on, the box shows m_PathBaseFamilyOther and both the box and the browse
    ''' button are enabled. If it is off, the box shows the Gravity path and both are disabled.
    ''' </summary>
    Private Sub SetValues()
        CkUsePathBaseFamilyOther.Checked = m_UsePathBaseFamilyOther
        If m_UsePathBaseFamilyOther Then
            ChpPathBaseFamiliesSystem.Text = m_PathBaseFamilyOther
        Else
            ChpPathBaseFamiliesSystem.Text = m_PathBaseFamilyGravity
        End If
        BtnFindPathBaseFamiliesSystem.Enabled = m_UsePathBaseFamilyOther
        ChpPathBaseFamiliesSystem.Enabled = m_UsePathBaseFamilyOther
    End Sub
    Private Function GetValues() As Boolean
        Dim Res As Boolean = True
        If m_UsePathBaseFamilyOther Then
            m_PathBaseFamilyOther = ChpPathBaseFamiliesSystem.Text
        End If
        Return Res
    End Function
#End Region

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        SetRegValues()
        Me.Close()
    End Sub
    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub
    Private Sub BtnPathName_Click(sender As Object, e As EventArgs) Handles BtnFindPathBaseFamiliesSystem.Click
        Dim Btn = CType(sender, Button)
        Dim DialogResult As DialogResult = Windows.Forms.DialogResult.None
        Dim XmlFilePath As String = String.Empty
        Dim XmlAdditionalFamilyPathsFilePath As String = String.Empty
        XmlFilePath = FindFolder(Environment.SpecialFolder.MyDocuments, "Recherche un dossier", DialogResult)
        ' Anything but OK leaves the stored path and the display unchanged.
        If (DialogResult = Windows.Forms.DialogResult.OK) Then
            m_PathBaseFamilyOther = XmlFilePath
            SetValues()
        End If
    End Sub

    Private Sub BtnOpenXmlAdditionalFamilyPathsFilePath_Click(sender As Object, e As EventArgs) Handles BtnOpenPathBaseFamiliesSystem.Click
        ' Opens Explorer on whatever text the path box currently holds, which may be the Gravity
        ' default.
        Diagnostics.Process.Start("explorer.exe", Me.ChpPathBaseFamiliesSystem.Text)
    End Sub

    Private Function FindFolder(ByVal RootFolder As System.Environment.SpecialFolder, ByVal FolderFindMessage As String, ByRef DialogResult As System.Windows.Forms.DialogResult) As String
        Dim FolderPath As String = String.Empty
        DialogResult = Windows.Forms.DialogResult.None
        Dim cancelDemand As Boolean = Nothing
        ' Only when cancelDemand is False after FindPath is the path kept and DialogResult set to
        ' OK. Otherwise an empty string is returned with None.
        Dim PathResult As String = Gravity.WIN.Common.FilesFolders.FileFolderWinUtils.FindPath(cancelDemand, FolderFindMessage)
        If cancelDemand = False Then
            FolderPath = PathResult
            DialogResult = Windows.Forms.DialogResult.OK
        End If
        Return FolderPath
    End Function

    Private Sub CkUsePathBaseFamilyOther_CheckedChanged(sender As Object, e As EventArgs) Handles CkUsePathBaseFamilyOther.CheckedChanged
        ' Skips changes made while the form is loading, so the value read from the registry is not
        ' replaced before it is shown.
        If m_FormLoaded Then
            m_UsePathBaseFamilyOther = Me.CkUsePathBaseFamilyOther.Checked
            SetValues()
        End If
    End Sub
End Class
