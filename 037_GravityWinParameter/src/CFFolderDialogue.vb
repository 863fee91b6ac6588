' A settings form lets the user pick a families folder, a parameters folder and two parameter file
' names, then stores them in the current user's registry. Callers set the public properties before
' the form loads, and Load copies the fields into the text boxes through SetValues. The browse
' buttons change only the text boxes; GetValues copies the text boxes back into the fields and
' checks that both files exist, and OK and Apply call SetRegValues only when that check passes.
' Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text

Imports Gravity.WIN.Common.FilesFolders
Imports Gravity.WIN.Common.RegistreUtils

Public Class CFFolderDialogue

    Dim m_DefRootPath As String
    Dim m_DefFullPath As String
    Dim m_PathFamiliesFiles As String
    Dim m_PathParametersFiles As String
    Dim m_FamilyFileName As String
    Dim m_ShareFileName As String
    Dim m_OnlyFamily As Boolean
    ''' <summary>
    ''' Passed to every registry write. No property sets it, so Form_Load fills it whenever it is
    ''' empty.
    ''' </summary>
    Dim m_AddinVersion As String

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If m_AddinVersion = String.Empty Then
            m_AddinVersion = FileFolderWinUtils.GetAddInVersion()
        End If
        ' Runs once at load, so properties must be assigned before the form is shown; later
        ' property changes do not reach the text boxes.
        SetValues()
    End Sub
    Public Property DefRootPath() As String
        Get
            Return m_DefRootPath
        End Get
        Set(ByVal value As String)
            m_DefRootPath = value
        End Set
    End Property
    Public Property DefFullPath() As String
        Get
            Return m_DefFullPath
        End Get
        Set(ByVal value As String)
            m_DefFullPath = value
        End Set
    End Property
    Public Property PathFamiliesFiles() As String
        Get
            Return m_PathFamiliesFiles
        End Get
        Set(ByVal value As String)
            m_PathFamiliesFiles = value
        End Set
    End Property
    Public Property PathParametersFiles() As String
        Get
            Return m_PathParametersFiles
        End Get
        Set(ByVal value As String)
            m_PathParametersFiles = value
        End Set
    End Property
    Public Property OnlyFamily() As Boolean
        Get
            Return m_OnlyFamily
        End Get
        Set(ByVal value As Boolean)
            m_OnlyFamily = value
        End Set
    End Property
    Public Property FamilyFileName() As String
        Get
            Return m_FamilyFileName
        End Get
        Set(ByVal value As String)
            m_FamilyFileName = value
        End Set
    End Property
    Public Property ShareFileName() As String
        Get
            Return m_ShareFileName
        End Get
        Set(ByVal value As String)
            m_ShareFileName = value
        End Set
    End Property
    Private Sub SetValues()
        ChpFamillesFolder.Text = m_PathFamiliesFiles
        ChpParametersFolder.Text = m_PathParametersFiles
        ChpFamilyFileName.Text = m_FamilyFileName
        ChpSharedFileName.Text = m_ShareFileName

        ' When OnlyFamily is True, the families label, box and button are disabled, and
        ' SetRegValues also skips the families key.
        LblFamilles.Enabled = Not m_OnlyFamily
        ChpFamillesFolder.Enabled = Not m_OnlyFamily
        BtnFamilles.Enabled = Not m_OnlyFamily
    End Sub
    ''' <summary>
    ''' Returns True only when both files exist. The fields are overwritten from the text boxes in
    ''' both cases, so a failed check still changes what the properties return, although nothing is
    ''' written to the registry.
    ''' </summary>
    Private Function GetValues() As Boolean

        GetValues = False

        ' Or evaluates both checks, and either missing file fails the whole check. For example,
        ' folder "C:\P" and family file "a.txt" test "C:\P\a.txt". An empty file name makes
        ' Combine return the folder itself, which File.Exists reports as False.
        If Not System.IO.File.Exists(System.IO.Path.Combine(ChpParametersFolder.Text, ChpFamilyFileName.Text)) Or
                Not System.IO.File.Exists(System.IO.Path.Combine(ChpParametersFolder.Text, ChpSharedFileName.Text)) Then
            MessageBox.Show("Le fichier paramètres " + ChpFamilyFileName.Text + " ou " + ChpSharedFileName.Text + " n'existe pas pas dans le dossier : " + ChpParametersFolder.Text + "!.", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            GetValues = True
        End If
        m_PathFamiliesFiles = ChpFamillesFolder.Text
        m_PathParametersFiles = ChpParametersFolder.Text
        m_FamilyFileName = ChpFamilyFileName.Text
        m_ShareFileName = ChpSharedFileName.Text
    End Function
    Private Sub BtnFindParameters_Click(sender As System.Object, e As System.EventArgs) Handles BtnFindParameters.Click
        Dim RootFolder As System.Environment.SpecialFolder = Environment.SpecialFolder.MyDocuments
        ' On cancel the field and the text box keep their values. GetValues re-reads
        ' the text box, so the text box is what gets saved.
        Dim Folder As String = GetFolder(RootFolder, "Paramètres")
        If Folder <> String.Empty Then
            m_PathParametersFiles = Folder
            ChpParametersFolder.Text = m_PathParametersFiles
        End If
    End Sub
    Private Sub BtnFamilles_Click(sender As System.Object, e As System.EventArgs) Handles BtnFamilles.Click
        Dim RootFolder As System.Environment.SpecialFolder = Environment.SpecialFolder.MyDocuments
        Dim Folder As String = GetFolder(RootFolder, "Familles")
        If Folder <> String.Empty Then
            m_PathFamiliesFiles = Folder
            ChpFamillesFolder.Text = m_PathFamiliesFiles
        End If
    End Sub
    ''' <summary>
    ''' One handler serves both file buttons and picks the target text box from the sender's Name.
    ''' </summary>
    Private Sub BtnFileName_Click(sender As System.Object, e As System.EventArgs) Handles BtnFamilyFileName.Click, BtnSharedFileName.Click
        Dim Bouton As Button = CType(sender, Button)
        Dim DiagResult As DialogResult = DialogResult.None
        ' The dialog opens in the folder currently typed in the box, not in the saved field.
        ' DiagResult comes back ByRef so cancelling can be told apart from an empty path.
        Dim FullFileName As String = GetParameterFile(ChpParametersFolder.Text, DiagResult)
        If DiagResult = DialogResult.OK Then
            Dim Path As String = System.IO.Path.GetDirectoryName(FullFileName)
            Dim FileName As String = System.IO.Path.GetFileName(FullFileName)
            ' GetDirectoryName drops the trailing separator, so a box holding "C:\P\" differs from
            ' "C:\P" and still triggers the prompt, while "c:\p" matches because of Option Compare
            ' Text.
            If Path <> ChpParametersFolder.Text Then
                If MessageBox.Show("Le dossier des paramètres n'est pas le même que celui spécifié ci-dessus !." & vbNewLine & vbNewLine & "Voulez-vous spécifier ce dossier des fichiers paramètres par défaut ?.", "Dossier des fichiers paramètres", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    ' If the user answers No, only the file name changes. GetValues then looks for
                    ' that file in the old folder and fails unless it exists there too.
                    ChpParametersFolder.Text = Path
                End If
            End If
            Select Case Bouton.Name
                Case "BtnFamilyFileName"
                    ChpFamilyFileName.Text = FileName
                Case "BtnSharedFileName"
                    ChpSharedFileName.Text = FileName
            End Select
        End If
    End Sub
    ''' <summary>
    ''' The form closes only after validation and the registry write; a failed check leaves it open
    ''' with the message already shown.
    ''' </summary>
    Private Sub BtnOk_Click(sender As System.Object, e As System.EventArgs) Handles BtnOk.Click
        If GetValues() Then
            SetRegValues()
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same as OK but leaves the form open for further edits.
    ''' </summary>
    Private Sub BtnAppliquer_Click(sender As System.Object, e As System.EventArgs) Handles BtnAppliquer.Click
        If GetValues() Then
            SetRegValues()
        End If
    End Sub
    Private Function GetFolder(ByVal RootFolder As System.Environment.SpecialFolder, ByVal FolderFind As String) As String
        GetFolder = String.Empty
        With Me.FolderBrowserDialog
            .Description = "Recherche le dossier des " & FolderFind
            ' Cleared each time so the dialog does not start from the previous selection.
            .SelectedPath = String.Empty
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                GetFolder = .SelectedPath
            End If
        End With
    End Function
    ''' <summary>
    ''' Returns an empty string unless the user confirms. A missing or empty InitPath falls back to
    ''' the Documents folder, because Directory.Exists reports False for both.
    ''' </summary>
    Private Function GetParameterFile(ByVal InitPath As String, ByRef DialogResult As System.Windows.Forms.DialogResult) As String
        GetParameterFile = String.Empty
        Dim RootFolder As System.Environment.SpecialFolder = Environment.SpecialFolder.MyDocuments
        Dim Fltr As String = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
        If Not IO.Directory.Exists(InitPath) Then
            InitPath = Environment.GetFolderPath(RootFolder)
        End If
        With Me.OpenFileDialog
            .InitialDirectory = InitPath
            .Filter = Fltr
            ' FilterIndex is 1-based, so this selects the txt filter, the first pair in Fltr.
            .FilterIndex = 1
            ' Cleared so an earlier choice is not preselected.
            .FileName = String.Empty
            DialogResult = .ShowDialog()
            If DialogResult = Windows.Forms.DialogResult.OK Then
                GetParameterFile = .FileName
            End If
        End With
    End Function
    ''' <summary>
    ''' Writes the fields, not the text boxes, so GetValues must run first. The values go under
    ''' HKEY_CURRENT_USER, keyed by m_AddinVersion, in the FAMILIES and AUTOPARAMETER sections.
    ''' </summary>
    Private Sub SetRegValues()
        If Not m_OnlyFamily Then
            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "FAMILIES", "GravityFamilyBasePath", m_PathFamiliesFiles, False)
        End If
        CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "AUTOPARAMETER", "PathParametersFiles", m_PathParametersFiles, False)
        CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "AUTOPARAMETER", "FamilyFileName", m_FamilyFileName, False)
        CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "AUTOPARAMETER", "ShareFileName", m_ShareFileName, False)
    End Sub

End Class
