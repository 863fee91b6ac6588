' Lets the user pick a families folder, a shared parameters folder and two parameter text files
' inside that folder, and shows which of them exist. It also lists the groups found in the shared
' file so the user can check them, and saves the choices under the current user's registry for the
' given add-in version. The caller sets the properties before showing the form, and Form_Load
' copies those fields into the controls through SetValues. Each edit or browse action updates the
' fields and calls SetValues again, which re-checks the disk and rebuilds the group list. OK
' validates, saves, records the checked groups and closes; Apply saves without closing. Option
' Compare Text makes every "=" and "<>" string test below case-insensitive, including the "GROUP"
' match, the button-name Select Case and the folder comparison.
Option Compare Text

Imports System.IO
Imports System.Text.RegularExpressions
Imports Dravetix.WIN.Common

Namespace Dravetix.API.Parameter.Tools
Public Class CFAddParameter

    ''' <summary>
    ''' Keeps the version string that names the registry key; an empty version disables registry
    ''' writes in SetRegValues and disables the Apply button.
    ''' </summary>
    Public Sub New(AddInVersion As String)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        m_AddinVersion = AddInVersion

    End Sub
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The fields must already be set by the caller here, since SetValues copies them into the
        ' controls and checks them against the disk.
        SetValues()
        ' Set only after SetValues so that the CheckedChanged, ItemCheck and Validated handlers
        ' ignore changes made while the controls are first filled.
        m_FormLoaded = True

    End Sub

#Region "Variables Membres"
    Private m_DefRootPath As String
    Private m_DefFullPath As String
    Private m_PathFamilyFiles As String
    Private m_FamilyFileName As String
    Private m_FamilyFullFileName As String
    Private m_ExistPathFamilyFiles As Boolean
    Private m_ExistFamilyFileName As Boolean
    Private m_PathSharedParametersFiles As String
    Private m_SharedFileName As String
    Private m_SharedFullFileName As String
    Private m_ExistPathSharedParametersFiles As Boolean
    Private m_ExistSharedFileName As Boolean
    ''' <summary>
    ''' Both import flags start True, so both boxes are checked unless the caller sets otherwise
    ''' before the form loads.
    ''' </summary>
    Private m_ImportSharedParameters As Boolean = True
    Private m_ImportFamilyParameters As Boolean = True
    ''' <summary>
    ''' When True, the families folder controls are disabled, the folder is not written to the
    ''' registry and it is not needed to enable OK.
    ''' </summary>
    Private m_OnlyFamilyFile As Boolean
    Private m_FormLoaded As Boolean
    ''' <summary>
    ''' Holds every non-blank tab-separated token of each GROUP line in the shared file, not just
    ''' the group names; InitListBox picks the names out by position.
    ''' </summary>
    Private m_ListGroup As List(Of String)
    ''' <summary>
    ''' One-based positions of the checked groups, filled by SetGroup when OK is pressed.
    ''' </summary>
    Private m_GroupChecked As New List(Of Integer)
    ''' <summary>
    ''' Display text of the checked groups, kept in the same order as GroupChecked.
    ''' </summary>
    Private m_GroupCheckedItem As New List(Of String)
    Private m_AddinVersion As String
#End Region


#Region "Proprietés"

    ''' <summary>
    ''' Hidden serialization keeps the Windows Forms designer from writing these runtime values into
    ''' InitializeComponent; the same holds for every property below.
    ''' </summary>
    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property DefRootPath() As String
        Get
            Return Me.m_DefRootPath
        End Get
        Set(ByVal value As String)
            Me.m_DefRootPath = value
        End Set
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property DefFullPath() As String
        Get
            Return Me.m_DefFullPath
        End Get
        Set(ByVal value As String)
            Me.m_DefFullPath = value
        End Set
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PathFamiliesFiles() As String
        Get
            Return Me.m_PathFamilyFiles
        End Get
        Set(ByVal Value As String)
            Me.m_PathFamilyFiles = Value
        End Set
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PathParametersFiles() As String
        Get
            Return Me.m_PathSharedParametersFiles
        End Get
        Set(ByVal Value As String)
            Me.m_PathSharedParametersFiles = Value
        End Set
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property OnlyFamilyFile() As Boolean
        Get
            Return Me.m_OnlyFamilyFile
        End Get
        Set(ByVal Value As Boolean)
            Me.m_OnlyFamilyFile = Value
        End Set
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property FamilyFileName() As String
        Get
            Return Me.m_FamilyFileName
        End Get
        Set(ByVal Value As String)
            Me.m_FamilyFileName = Value
        End Set
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SharedFileName() As String
        Get
            Return Me.m_SharedFileName
        End Get
        Set(ByVal Value As String)
            Me.m_SharedFileName = Value
        End Set
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property ImportSharedParameters() As Boolean
        Get
            Return Me.m_ImportSharedParameters
        End Get
        Set(ByVal Value As Boolean)
            Me.m_ImportSharedParameters = Value
        End Set
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property ImportFamilyParameters() As Boolean
        Get
            Return Me.m_ImportFamilyParameters
        End Get
        Set(ByVal Value As Boolean)
            Me.m_ImportFamilyParameters = Value
        End Set
    End Property


    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property ListGroup() As List(Of String)
        Get
            Return Me.m_ListGroup
        End Get
        Set(ByVal Value As List(Of String))
            Me.m_ListGroup = Value
        End Set
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property GroupChecked() As List(Of Integer)
        Get
            Return Me.m_GroupChecked
        End Get
        Set(ByVal Value As List(Of Integer))
            Me.m_GroupChecked = Value
        End Set
    End Property

    ''' <summary>
    ''' SetValues overwrites this on every call by combining the shared parameters folder with
    ''' SharedFileName, so a value set from outside lasts only until the next refresh.
    ''' </summary>
    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SharedFullFileName() As String
        Get
            Return Me.m_SharedFullFileName
        End Get
        Set(ByVal Value As String)
            Me.m_SharedFullFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' Like SharedFullFileName, SetValues recomputes this on each call and resolves it against the
    ''' shared parameters folder.
    ''' </summary>
    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property FamilyFullFileName() As String
        Get
            Return Me.m_FamilyFullFileName
        End Get
        Set(ByVal Value As String)
            Me.m_FamilyFullFileName = Value
        End Set
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property GroupCheckedItem() As List(Of String)
        Get
            Return Me.m_GroupCheckedItem
        End Get
        Set(ByVal Value As List(Of String))
            Me.m_GroupCheckedItem = Value
        End Set
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property AddInVersion() As String
        Get
            Return Me.m_AddinVersion
        End Get
        Set(ByVal Value As String)
            Me.m_AddinVersion = Value
        End Set
    End Property



#End Region

#Region "Méthodes Privées"

    ''' <summary>
    ''' Writes the current field values, not the control contents, so GetValues must run first to
    ''' pick up the user's edits.
    ''' </summary>
    Private Sub SetRegValues()

        If m_AddinVersion <> String.Empty Then

            ' The families folder is saved only when it is in use; in the families-file-only mode
            ' the stored value stays as it was.
            If Not m_OnlyFamilyFile Then
                RegistreUtils.CsRegistre.SetRegSZ(RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "AUTOPARAMETER", "PathFamiliesFiles", m_PathFamilyFiles, False)
            End If
            RegistreUtils.CsRegistre.SetRegSZ(RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "AUTOPARAMETER", "PathParametersFiles", m_PathSharedParametersFiles, False)
            RegistreUtils.CsRegistre.SetRegSZ(RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "AUTOPARAMETER", "FamilyFileName", m_FamilyFileName, False)
            RegistreUtils.CsRegistre.SetRegSZ(RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "AUTOPARAMETER", "SharedFileName", m_SharedFileName, False)
            RegistreUtils.CsRegistre.SetRegBool(RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "AUTOPARAMETER", "ImportFamilyParameters", m_ImportFamilyParameters, False)
            RegistreUtils.CsRegistre.SetRegBool(RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "AUTOPARAMETER", "ImportSharedParameters", m_ImportSharedParameters, False)

        End If

    End Sub
    ''' <summary>
    ''' Refreshes the whole form from the member fields, so any change to a field should be followed
    ''' by this call. It tests folder and file existence, turns each missing entry light red,
    ''' decides whether OK is enabled and reloads the group list from disk.
    ''' </summary>
    Private Sub SetValues()

        ChpFamillyFolder.Text = m_PathFamilyFiles
        ChpParametersFolder.Text = m_PathSharedParametersFiles
        ChpFamilyFileName.Text = m_FamilyFileName
        ChpSharedFileName.Text = m_SharedFileName

        CkFamilyParameters.Checked = m_ImportFamilyParameters
        CkSharedParameter.Checked = m_ImportSharedParameters

        ' ExistFolder returns False for an empty path, so an unset folder is shown as missing.
        m_ExistPathFamilyFiles = ExistFolder(m_PathFamilyFiles)
        m_ExistPathSharedParametersFiles = ExistFolder(m_PathSharedParametersFiles)

        SharedFullFileName = IO.Path.Combine(m_PathSharedParametersFiles, m_SharedFileName)
        ' Both files are looked up in the shared parameters folder; the families folder is only
        ' tested for existence.
        FamilyFullFileName = IO.Path.Combine(m_PathSharedParametersFiles, m_FamilyFileName)

        m_ExistSharedFileName = IO.File.Exists(SharedFullFileName)
        m_ExistFamilyFileName = IO.File.Exists(FamilyFullFileName)

        LblFamille.Enabled = Not m_OnlyFamilyFile
        ChpFamillyFolder.Enabled = Not m_OnlyFamilyFile
        BtnFamilles.Enabled = Not m_OnlyFamilyFile

        If Not m_OnlyFamilyFile Then
            If m_ExistPathFamilyFiles Then
                ChpFamillyFolder.BackColor = SystemColors.Window
            Else
                ' The light red background marks a folder or file that was not found; the same
                ' color is used for the three checks below.
                ChpFamillyFolder.BackColor = Color.FromArgb(255, 128, 128)
            End If
        End If

        If m_ExistPathSharedParametersFiles Then
            ChpParametersFolder.BackColor = SystemColors.Window
        Else
            ChpParametersFolder.BackColor = Color.FromArgb(255, 128, 128)
        End If

        If m_ExistSharedFileName Then
            ChpSharedFileName.BackColor = SystemColors.Window
        Else
            ChpSharedFileName.BackColor = Color.FromArgb(255, 128, 128)
        End If

        If m_ExistFamilyFileName Then
            ChpFamilyFileName.BackColor = SystemColors.Window
        Else
            ChpFamilyFileName.BackColor = Color.FromArgb(255, 128, 128)
        End If

        ' OK needs both parameter files and, unless in families-file-only mode, the families
        ' folder. For example, with both files present but no families folder, OK stays disabled
        ' in the normal mode and is enabled in families-file-only mode.
        If m_OnlyFamilyFile Then
            BtnOk.Enabled = m_ExistFamilyFileName And m_ExistSharedFileName
        Else
            BtnOk.Enabled = m_ExistFamilyFileName And m_ExistSharedFileName And m_ExistPathFamilyFiles
        End If

        BtnAppliquer.Enabled = m_AddinVersion <> String.Empty

        ' Rebuilds the group list on every refresh, so changing the shared file or folder
        ' immediately shows that file's groups.
        InitListBox()

    End Sub
    ''' <summary>
    ''' Reads the current control contents into the fields and returns False when either parameter
    ''' file is missing from the typed folder, after warning the user. The fields are copied even
    ''' when validation fails, so a following SetValues shows what the user typed.
    ''' </summary>
    Private Function GetValues() As Boolean

        Dim IsValid As Boolean = True

        ' Both files are checked against the folder text box rather than the stored field, because
        ' the user may have typed a new folder that is not yet saved.
        If Not IO.File.Exists(IO.Path.Combine(ChpParametersFolder.Text, ChpFamilyFileName.Text)) Or _
            Not IO.File.Exists(IO.Path.Combine(ChpParametersFolder.Text, ChpSharedFileName.Text)) Then
            MessageBox.Show("Le fichier paramètres " & ChpFamilyFileName.Text & " ou " & _
                            ChpSharedFileName.Text & " n'existe pas pas dans le dossier : " & _
                            ChpParametersFolder.Text & "!.", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            IsValid = False
        End If

        m_PathFamilyFiles = ChpFamillyFolder.Text
        m_PathSharedParametersFiles = ChpParametersFolder.Text

        m_FamilyFileName = ChpFamilyFileName.Text
        m_SharedFileName = ChpSharedFileName.Text
        m_ImportFamilyParameters = CkFamilyParameters.Checked
        m_ImportSharedParameters = CkSharedParameter.Checked

        Return IsValid

    End Function
    ''' <summary>
    ''' Rebuilds both group lists from the check box state; nothing is added when no items exist or
    ''' none are checked, so the lists then end empty.
    ''' </summary>
    Private Sub SetGroup()

        Dim Box As CheckedListBox = CkBoxGroupShared

        GroupChecked.Clear()
        GroupCheckedItem.Clear()

        If Box.Items.Count > 0 AndAlso Box.CheckedItems.Count > 0 Then
            For Each item As Integer In CkBoxGroupShared.CheckedIndices
                ' CheckedIndices is zero-based and is stored one-based; for example, checked rows
                ' 0 and 2 give GroupChecked {1, 3}.
                GroupChecked.Add(item + 1)
            Next
            For Each item In CkBoxGroupShared.CheckedItems
                GroupCheckedItem.Add(item.ToString)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Needs both a non-empty name and an existing directory; an empty or Nothing name gives False.
    ''' </summary>
    Private Function ExistFolder(FolderName As String) As Boolean
        Return IO.Directory.Exists(FolderName) And FolderName <> String.Empty
    End Function
    ''' <summary>
    ''' Runs when either folder box loses focus after an edit. GetValues may show its missing-file
    ''' message here too; its result is ignored, and SetValues then recolors the form from the typed
    ''' values.
    ''' </summary>
    Private Sub ChpFolder_Validated(sender As Object, e As EventArgs) Handles ChpFamillyFolder.Validated, ChpParametersFolder.Validated

        If m_FormLoaded Then
            GetValues()
            SetValues()
        End If

    End Sub
    ''' <summary>
    ''' An empty result means the dialog was cancelled, and the stored folder is then left
    ''' unchanged.
    ''' </summary>
    Private Sub BtnFindParameters_Click(sender As Object, e As EventArgs) Handles BtnFindParameters.Click

        Dim Folder As String = GetFolder(Environment.SpecialFolder.Desktop, "Paramètres")

        If Folder <> String.Empty Then
            m_PathSharedParametersFiles = Folder
            SetValues()
        End If

    End Sub
    Private Sub BtnFamilles_Click(sender As Object, e As EventArgs) Handles BtnFamilles.Click

        Dim Folder As String = GetFolder(Environment.SpecialFolder.Desktop, "Familles")

        If Folder <> String.Empty Then
            m_PathFamilyFiles = Folder
            SetValues()
        End If

    End Sub

    ''' <summary>
    ''' Handles both file browse buttons and tells them apart by the sender's Name, so renaming
    ''' either button in the designer stops its file from being stored.
    ''' </summary>
    Private Sub BtnFileName_Click( sender As Object,  e As EventArgs) Handles BtnSharedFileName.Click, BtnFamilyFileName.Click

        Dim ButtonName As String
        Dim ButtonSender As Button = CType(sender, Button)
        Dim DialogResult As DialogResult
        ' This local hides the form's DialogResult property and receives the dialog outcome
        ' through the ByRef argument of GetParameterFile.
        DialogResult = System.Windows.Forms.DialogResult.None

        Dim FullFileName As String = GetParameterFile(ChpParametersFolder.Text, DialogResult)
        If DialogResult = System.Windows.Forms.DialogResult.OK Then

            Dim Path As String = IO.Path.GetDirectoryName(FullFileName)
            Dim FileName As String = IO.Path.GetFileName(FullFileName)

            ' If the chosen file lies in another folder, the user may adopt that folder. If they
            ' decline, only the bare file name is kept and it is still resolved against the old
            ' folder, so it may show as missing.
            If Path <> ChpParametersFolder.Text Then
                If MessageBox.Show("Le dossier des paramètres n'est pas le même que celui spécifié ci-dessus !." & _
                                   ControlChars.CrLf & ControlChars.CrLf & _
                                   "Voulez-vous spécifier ce dossier des fichiers paramètres par défaut ?.", _
                                   "Dossier des fichiers paramètres", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    ChpParametersFolder.Text = Path
                    m_PathSharedParametersFiles = Path
                End If
            End If

            ButtonName = ButtonSender.Name

            Select Case ButtonName

                Case "BtnFamilyFileName"
                    m_FamilyFileName = FileName

                Case "BtnSharedFileName"
                    m_SharedFileName = FileName

            End Select

            ' Refreshes colors, OK state and the group list, which reloads the groups when the
            ' shared file changed.
            SetValues()

        End If

    End Sub
    ''' <summary>
    ''' Order matters: the fields must hold valid control values before they are saved, and the
    ''' checked groups are captured before closing so the caller can read GroupChecked and
    ''' GroupCheckedItem afterwards.
    ''' </summary>
    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        If GetValues() Then
            SetRegValues()
            SetGroup()
            ' This sets the form's own DialogResult property, which the caller sees as the
            ' ShowDialog result.
            DialogResult = System.Windows.Forms.DialogResult.OK
            Close()
        End If
    End Sub
    ''' <summary>
    ''' Saves even when GetValues reports a missing file, and stores each group's check state for
    ''' the next session. It does not call SetGroup, so the checked group lists are filled only by
    ''' OK.
    ''' </summary>
    Private Sub BtnAppliquer_Click(sender As Object, e As EventArgs) Handles BtnAppliquer.Click
        GetValues()
        SetRegValues()
        SetGroupIsChecked()
    End Sub
    ''' <summary>
    ''' Returns the selected folder, or an empty string when the dialog is cancelled; the shared
    ''' dialog's path is cleared first so an earlier choice is not offered again.
    ''' </summary>
    Private Function GetFolder(RootFolder As Environment.SpecialFolder, FolderFind As String) As String

        Dim PathFolder As String = String.Empty

        With FolderBrowserDialog
            .Description = "Recherche le dossier des " & FolderFind
            .SelectedPath = String.Empty
            If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                PathFolder = .SelectedPath
            End If
        End With

        Return PathFolder

    End Function
    ''' <summary>
    ''' Falls back to My Documents when the starting folder does not exist. The outcome goes back
    ''' through DialogResult so the caller can tell a cancel from a chosen file.
    ''' </summary>
    Private Function GetParameterFile(InitPath As String, ByRef DialogResult As DialogResult) As String

        Dim FullFileName As String = String.Empty
        Dim InitialDirectory As Environment.SpecialFolder = Environment.SpecialFolder.MyDocuments
        Dim Filter As String = "txt files (*.txt)|*.txt|All files (*.*)|*.*"

        If Not IO.Directory.Exists(InitPath) Then InitPath = Environment.GetFolderPath(InitialDirectory)

        With OpenFileDialog
            .InitialDirectory = InitPath
            .Filter = Filter
            .FilterIndex = 1
            .FileName = String.Empty
            DialogResult = .ShowDialog
            If DialogResult = System.Windows.Forms.DialogResult.OK Then FullFileName = .FileName
        End With

        Return FullFileName

    End Function
    ''' <summary>
    ''' Parses the shared parameters file, which is tab-separated. Blank lines and lines starting
    ''' with a quote, # or * are skipped, and every non-blank field of each line whose first field
    ''' is GROUP is kept. If opening or reading fails, the error text is added to the message buffer
    ''' and the groups read so far are returned.
    ''' </summary>
    Private Function ListSharedGroup() As List(Of String)

        Dim Result As New List(Of String)
        Dim FileStream As FileStream = Nothing
        Dim StreamReader As StreamReader = Nothing

        Try

            FileStream = New FileStream(SharedFullFileName, FileMode.Open, FileAccess.Read)
            StreamReader = New StreamReader(FileStream)

            Dim Line As String = String.Empty
            Dim LineIndex As Integer = 0
            Dim LineMatch As Match


            While InlineAssignHelper(Line, StreamReader.ReadLine()) IsNot Nothing

                LineIndex += 1

                LineMatch = Regex.Match(Line, "^\s*$")
                If Not LineMatch.Success Then
                    ' The pattern is anchored, so only lines that start with ', # or * (after
                    ' optional whitespace) are skipped.
                    LineMatch = Regex.Match(Line, "^\s*['#''*'].*")
                    If Not LineMatch.Success Then
                        ' Fields are split on runs of tabs, so several tabs in a row count as one
                        ' separator; a line with leading whitespace has a first field that cannot
                        ' equal GROUP.
                        Dim [ParamArray] As String() = Regex.Split(Line, "\t+")
                        If [ParamArray](0) = "GROUP" Then
                            For Each Param As String In [ParamArray]
                                LineMatch = Regex.Match(Param, "^\s*$")
                                If Not LineMatch.Success Then
                                    ' The GROUP keyword itself is kept too. Lines
                                    ' "GROUP\t1\tWalls" and "GROUP\t2\tDoors" give {GROUP, 1,
                                    ' Walls, GROUP, 2, Doors}.
                                    Result.Add(Param)
                                End If
                            Next
                        End If
                    End If
                End If
            End While

        Catch Ex As Exception
            MessageManager.MessageBuff.AppendLine(Ex.Message)
        Finally
            ' The reader is closed before its underlying stream, and both are guarded because the
            ' failure may happen before either is created.
            If StreamReader IsNot Nothing Then StreamReader.Close()
            If FileStream IsNot Nothing Then FileStream.Close()
        End Try

        Return Result

    End Function
    ''' <summary>
    ''' Assigns and returns the same value, so the While condition above can read a line and test it
    ''' for Nothing in one expression; ReadLine returns Nothing at end of file, which ends the loop.
    ''' </summary>
    Private Function InlineAssignHelper(Of T)(ByRef Target As T, Value As T) As T
        Target = Value
        Return Value
    End Function

#End Region


#Region "Méthodes privées Sections Group"


    ''' <summary>
    ''' Clears and refills the group check list, leaving it empty and disabled when the shared file
    ''' is missing. Each item's initial check comes from the registry value stored for that group.
    ''' </summary>
    Private Sub InitListBox()

        Dim Check As Boolean

        With CkBoxGroupShared

            .Items.Clear()

            .Enabled = m_ExistSharedFileName

            If m_ExistSharedFileName Then

                m_ListGroup = ListSharedGroup()

                If m_ListGroup.Count > 0 Then


                    ' Takes every third token starting at index 2, which is the name when each
                    ' GROUP line yields exactly three tokens. With {GROUP, 1, Walls, GROUP, 2,
                    ' Doors}, indices 2 and 5 give Walls and Doors; a GROUP line with more or
                    ' fewer fields shifts every later pick.
                    For item As Integer = 2 To m_ListGroup.Count - 1 Step 3
                        Check = GetGroupIsChecked(m_ListGroup(item))
                        .Items.Add(m_ListGroup(item), Check)
                    Next

                End If

            End If

        End With

    End Sub
    ''' <summary>
    ''' Reads the per-group value named after the group plus "IsChecked", the same name
    ''' SetGroupIsChecked writes.
    ''' </summary>
    Private Function GetGroupIsChecked(GroupName As String) As Boolean

        Return RegistreUtils.CsRegistre.GetRegBool(RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "AUTOPARAMETER", GroupName & "IsChecked", True)
    End Function
    ''' <summary>
    ''' Saves one value per listed group, named after the group plus "IsChecked", so InitListBox
    ''' restores the same checks next time.
    ''' </summary>
    Private Sub SetGroupIsChecked()

        With CkBoxGroupShared

            If .Items.Count > 0 Then
                For index As Integer = 0 To .Items.Count - 1
                    RegistreUtils.CsRegistre.SetRegBool(RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "AUTOPARAMETER", .Items(index).ToString & "IsChecked", .GetItemChecked(index), False)
                Next
            End If

        End With

    End Sub

#End Region

#Region "Proc Events associé au composant Group"

    ''' <summary>
    ''' Any change by the user makes Apply available again, provided a registry version is known;
    ''' changes made while the form loads are ignored.
    ''' </summary>
    Private Sub CkBoxGroupShared_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles CkBoxGroupShared.ItemCheck
        If m_FormLoaded Then
            BtnAppliquer.Enabled = m_AddinVersion <> String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Re-enables Apply after the family parameters option changes, following the same rule as the
    ''' group list.
    ''' </summary>
    Private Sub CkFamilyParameters_CheckedChanged(sender As Object, e As EventArgs) Handles CkFamilyParameters.CheckedChanged
        If m_FormLoaded Then
            BtnAppliquer.Enabled = m_AddinVersion <> String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Re-enables Apply after the shared parameters option changes, following the same rule as the
    ''' group list.
    ''' </summary>
    Private Sub CkSharedParameter_CheckedChanged(sender As Object, e As EventArgs) Handles CkSharedParameter.CheckedChanged
        If m_FormLoaded Then
            BtnAppliquer.Enabled = m_AddinVersion <> String.Empty
        End If
    End Sub

#End Region


End Class
End Namespace
