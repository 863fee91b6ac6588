' Edits clamp settings. The caller fills the properties before showing the form, Load copies them
' into the controls through GetValues, and OK copies the controls back through SetValues. Cancel
' closes without copying, so the properties keep the values that were passed in.
Option Compare Text

Public Class CFSettingsClamp

#Region "Member"

    Private m_FormLoaded As Boolean

#End Region

#Region "Event"

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = "Dialog"

        ' The combo is filled only on the first load, so showing the form again does not duplicate
        ' its entries.
        If Not m_FormLoaded Then

            ' A missing or empty list is replaced by a single placeholder entry, so the combo
            ' always has an item at index 0 for GetValues.
            If Me.m_ListOfFamilyName Is Nothing OrElse Me.m_ListOfFamilyName.Count = 0 Then
                m_ListOfFamilyName = New List(Of String)
                Me.m_ListOfFamilyName.Add("- Aucun -")

            End If

            CbDefaultFamilyName.Items.AddRange(m_ListOfFamilyName.ToArray)

        End If

        GetValues()

        m_FormLoaded = True

    End Sub

    Private Sub Form_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

    End Sub

#End Region

#Region "Function"


    Private Sub SetValues()

        Me.m_DefaultFamilyName = Me.CbDefaultFamilyName.Text
        Me.m_LockOnPipe = Me.CkLookOnPipe.Checked

    End Sub

    Private Sub GetValues()


        CbDefaultFamilyName.SelectedIndex = 0

        ' With Option Compare Text this test ignores case, and VB treats a Nothing string as equal
        ' to String.Empty.
        If Me.m_DefaultFamilyName <> String.Empty Then
            Dim Index As Integer = Me.CbDefaultFamilyName.Items.IndexOf(m_DefaultFamilyName)

            If Index <> -1 Then
                CbDefaultFamilyName.SelectedIndex = Index
            End If


        End If

        ' Setting Text after the index search lets a name that is not in the list still be shown,
        ' if the combo accepts typed text.
        If Me.m_DefaultFamilyName <> String.Empty Then
            CbDefaultFamilyName.Text = Me.m_DefaultFamilyName
        End If

        ' An Integer compared with Nothing is compared with 0, so an id of 0 shows "<Null>".
        If Me.m_DefaultFamilyId = Nothing Then
            Me.ChpElementId.Text = "<Null>"

        Else
            Me.ChpElementId.Text = Me.m_DefaultFamilyId.ToString
        End If

        Me.CkLookOnPipe.Checked = Me.m_LockOnPipe

    End Sub

#End Region

#Region "Default Dim"

    Dim m_ListOfFamilyName As List(Of String)
    Dim m_DefaultFamilyName As String
    Dim m_DefaultFamilyId As Integer
    Dim m_LockOnPipe As Boolean


#End Region

#Region "Property"

    Public Property DefaultFamilyName As String
        Get
            Return m_DefaultFamilyName
        End Get
        Set(value As String)
            m_DefaultFamilyName = value
        End Set
    End Property

    Public Property DefaultFamilyId As Integer
        Get
            Return m_DefaultFamilyId
        End Get
        Set(value As Integer)
            m_DefaultFamilyId = value
        End Set
    End Property

    Public Property LockOnPipe As Boolean
        Get
            Return m_LockOnPipe
        End Get
        Set(value As Boolean)
            m_LockOnPipe = value
        End Set
    End Property

    Public Property ListOfFamilyName As List(Of String)
        Get
            Return m_ListOfFamilyName
        End Get
        Set(value As List(Of String))
            m_ListOfFamilyName = value
        End Set
    End Property

#End Region

#Region "Button"
    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click

        Me.Close()

    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click

        ' Only OK stores the edits. The id is never written back.
        SetValues()

        Me.Close()

    End Sub
#End Region

End Class
