' Runs a settings dialog that picks the parameter folder, the family and shared parameter text
' files, a families folder with a file filter, and the shared parameter groups to use. The values
' are loaded from the current-user registry and shown in the fields by SetValues. Edits are read
' back into the fields by GetValues, and SetValues redraws the form after each change. A profile
' list read from DataProfileParameter.xml, plus one user profile row, sets the family parameter
' file name. OK and Apply write the settings back to the registry, and OK also collects the
' checked groups for the caller. With Option Compare Text, string = and <> and Select Case ignore
' case, so "group" matches "GROUP"; EndsWith and String.Replace are not affected.
Option Compare Text
Imports Microsoft.VisualBasic
Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.RegistreUtils
Imports Gravity.WIN.Common.FilesFolders
Imports Gravity.Win.Grids.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.IO
Public Class CFImportParameter
  ''' <summary>
  ''' Stays False until Form_Load has finished, so the Validated and ItemCheck handlers ignore
  ''' events raised while the form is being filled.
  ''' </summary>
  Private m_FormLoaded As Boolean

  Private m_AddinVersion As String

  Private m_DirAssembly As String
  Private m_DefRootPath As String
  Private m_DefFullPath As String
  Private m_FullXmlDataFileName As String

  Private m_PathParametersFiles As String
  Private m_PathSharedParametersFiles As String
  Private m_PathFamiliesFiles As String

  Private m_ExistPathParameterFiles As Boolean
  Private m_ExistPathFamiliesFile As Boolean
  Private m_ExistPathSharedParametersFiles As Boolean

  Private m_ParameterFileName As String
  Private m_ParameterFullFileName As String
  Private m_ExistParameterFileName As Boolean

  Private m_OtherParameterFullFileName As String

  Private m_SharedFileName As String
  Private m_SharedFullFileName As String
  Private m_ExistSharedFileName As Boolean

  Private m_ImportSharedParameters As Boolean = True
  Private m_ImportFamilyParameters As Boolean = True

  ''' <summary>
  ''' When True, the families folder is neither read from nor written to the registry, its controls
  ''' are disabled, and OK needs only the two parameter files to exist.
  ''' </summary>
  Private m_OnlyFamilyFile As Boolean

  ''' <summary>
  ''' Non-blank tab-separated fields of every GROUP line in the shared file, in file order;
  ''' InitListBox takes each third entry as a group name.
  ''' </summary>
  Private m_ListGroup As List(Of String)
  ''' <summary>
  ''' One-based positions of the checked groups, filled by SetGroup when OK is accepted.
  ''' </summary>
  Private m_GroupChecked As New List(Of Integer)
  Private m_GroupCheckedItem As New List(Of String)
  Private m_LastProfilParameter As String

  Private m_IsOtherProfilName As Boolean

  Private m_FamiliesFilesCount As Integer
  Private m_FamiliesFilesInfo() As FileInfo


  Private m_IncludeSubFolders As Boolean
  ''' <summary>
  ''' Search pattern for family files; GetFamiliesFiles appends ".rfa" when it does not end with it.
  ''' </summary>
  Private m_FilterFiles As String

  ''' <summary>
  ''' Display name of the extra profile row added at load; picking it makes the family parameter
  ''' file a full path chosen by the user.
  ''' </summary>
  Private Const OtherProfilName As String = "- Autre -"


  ''' <summary>
  ''' An empty version string is allowed here; Form_Load then asks FileFolderWinUtils for it before
  ''' any registry access.
  ''' </summary>
  Public Sub New(ByVal AddInVersion As String)

		' Cet appel est requis par le concepteur.
		InitializeComponent()

		' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
		m_AddinVersion = AddInVersion
  End Sub


  Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
  Handles MyBase.Load
    If m_AddinVersion = String.Empty Then
      m_AddinVersion = FileFolderWinUtils.GetAddInVersion()
    End If

    ' InitInternalValues uses this folder as the first fallback for the "Familles" and
    ' "Paramètres" folders, so it must be set before that call.
    m_DirAssembly = System.IO.Path.GetDirectoryName( _
    System.Reflection.Assembly.GetExecutingAssembly.Location)

    InitInternalValues()
    Dim FileTest As Boolean
    Try
      ' Looks for the profile XML in the add-in folders first; FileTest reports whether it was
      ' found.
      m_FullXmlDataFileName = FileFolderAppUtils.GetInFoldersFiles(m_AddinVersion, "DataProfileParameter.xml", FileTest)

      ' Fallback: the profile file in the parameters folder, which InitInternalValues has just
      ' resolved.
      If Not FileTest Then
        m_FullXmlDataFileName = Path.Combine(m_PathParametersFiles, "DataProfileParameter.xml")
        FileTest = File.Exists(Path.Combine(m_PathParametersFiles, "DataProfileParameter.xml"))
      End If

      If FileTest Then
        Me.DsData.ReadXml(m_FullXmlDataFileName)
      Else
        MessageBox.Show("Une erreur c'est produite lors de la lecture du Fichier !." & vbCrLf & "Ne trouve pas le fichier DataProfileParameter.xml", "Lit la Liste des profiles", MessageBoxButtons.OK, MessageBoxIcon.Hand)
      End If
      Dim NewRow As DataRow

      ' Ajoute la ligne par défaut ( Fichier utilisateur...)
      NewRow = Me.DsData.Tables("ListProfil").NewRow()

      ' The user profile row is added even when the XML could not be found, so the list always has
      ' at least this row unless an exception skipped it.
      NewRow("ProfilName") = OtherProfilName
      NewRow("TxtFileName") = OtherParameterFullFileName
      Me.DsData.Tables("ListProfil").Rows.Add(NewRow)

      ' Assure que le chemin du fichier des profiles utilisateurs soit à jours
      SetComboOtherFileName()
      ' Selecting a row raises RowSelected, which sets the family file name and calls SetValues; a
      ' name not found selects the first row.
      SetlastComboProfil(m_LastProfilParameter)


    Catch ex As Exception
      MessageBox.Show("Une erreur c'est produite lors de la lecture du Fichier !." & vbCrLf & ex.Message, "Lit la Liste des profiles", MessageBoxButtons.OK, MessageBoxIcon.Hand)
    End Try


    ' Called again here because the Try block may have failed before any row was selected.
    SetValues()

    GetFamiliesFiles()
    ' Set last so that field validation and check events during the load do not run GetValues on
    ' half-filled controls.
    m_FormLoaded = True

  End Sub

  ''' <summary>
  ''' Reads every setting from the version's registry subkeys, with defaults for missing values,
  ''' then resolves the empty folder paths to defaults.
  ''' </summary>
  Private Sub InitInternalValues()


    If m_OnlyFamilyFile Then
      m_PathFamiliesFiles = String.Empty
    Else
      ' A stored families path wins; otherwise "Familles" next to the assembly, else under the
      ' installed application folder.
      m_PathFamiliesFiles = CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, _
      m_AddinVersion, "FAMILIES", "GravityFamilyBasePath", String.Empty, False)
      If m_PathFamiliesFiles = String.Empty Then
        If Directory.Exists(Path.Combine(m_DirAssembly, "Familles")) Then
          m_PathFamiliesFiles = Path.Combine(m_DirAssembly, "Familles")
        Else
          m_PathFamiliesFiles = Path.Combine(CsRegistreAppInstalled.GetInstalledGravity, "Familles")
        End If
      End If
    End If

    m_PathParametersFiles = CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, _
    m_AddinVersion, "AUTOPARAMETER", "PathParametersFiles", String.Empty, False)


    m_ImportFamilyParameters = CsRegistre.GetRegBool(RegRootKey.HKEY_CURRENT_USER, _
    m_AddinVersion, "AUTOPARAMETER", "ImportFamilyParameters", True)

    m_ImportSharedParameters = CsRegistre.GetRegBool(RegRootKey.HKEY_CURRENT_USER, _
    m_AddinVersion, "AUTOPARAMETER", "ImportSharedParameters", True)

    m_ParameterFileName = CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, _
    m_AddinVersion, "AUTOPARAMETER", "FamilyFileName", "Family Parameter Gravity.txt", False)

    m_SharedFileName = CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, _
    m_AddinVersion, "AUTOPARAMETER", "SharedFileName", "Shared Parameter Gravity.txt", False)

    m_IncludeSubFolders = CsRegistre.GetRegBool(RegRootKey.HKEY_CURRENT_USER, _
    m_AddinVersion, "AUTOPARAMETER", "IncludeSubFolders", True)

    m_FilterFiles = CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, _
    m_AddinVersion, "AUTOPARAMETER", "FilterFiles", "*.rfa", False)

    m_OtherParameterFullFileName = CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, _
    m_AddinVersion, "AUTOPARAMETER", "OtherParameterFullFileName", String.Empty, False)

    m_LastProfilParameter = CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, _
    m_AddinVersion, "AUTOPARAMETER", "LastProfilParameter", String.Empty, False)


    ' The same fallback order as for families: the assembly's "Paramètres" subfolder first, then
    ' the installed application folder.
    If m_PathParametersFiles = String.Empty Then
      If Directory.Exists(Path.Combine(m_DirAssembly, "Paramètres")) Then
        m_PathParametersFiles = Path.Combine(m_DirAssembly, "Paramètres")
      Else
        m_PathParametersFiles = Path.Combine(CsRegistreAppInstalled.GetInstalledGravity, "Paramètres")
      End If
    End If

  End Sub

  ''' <summary>
  ''' Stores the user profile's full file name as the data value of the matching item in
  ''' CbFamilyParameterProfile.
  ''' </summary>
  Private Sub SetOtherFileName()
    Dim I As ValueListItem

    For Each I In Me.CbFamilyParameterProfile.Items
      If I.DisplayText = OtherProfilName Then
        I.DataValue = Me.OtherParameterFullFileName
      End If
    Next
  End Sub

  ''' <summary>
  ''' Fills the user profile row of the profile grid with the current user file path and its
  ''' description; the match on the name ignores case.
  ''' </summary>
  Private Sub SetComboOtherFileName()
    Dim I As UltraGridRow

    For Each I In Me.CbListeProfile.Rows
      If I.Cells("ProfilName").Text = OtherProfilName Then
        I.Cells("TxtFileName").Value = Me.OtherParameterFullFileName
        I.Cells("Design").Value = "Profile utilisateur"
      End If
    Next
  End Sub

  ''' <summary>
  ''' Loops over all items without stopping, so the last item whose text matches is selected; with
  ''' no match the first item is selected.
  ''' </summary>
  Private Sub SetLastProfil(ByVal ProfilName As String)
    Dim I As ValueListItem
    Dim Find As Boolean
    For Each I In Me.CbFamilyParameterProfile.Items
      If I.DisplayText = ProfilName Then
        Me.CbFamilyParameterProfile.SelectedIndex = I.ListIndex
        Find = True
      End If
    Next
    If Not Find Then
      Me.CbFamilyParameterProfile.SelectedIndex = 0
    End If
  End Sub

  ''' <summary>
  ''' Stops at the first matching row; an unknown or empty name selects row 0.
  ''' </summary>
  Private Sub SetlastComboProfil(ByVal ProfilName As String)
    Dim I As UltraGridRow
    Dim Find As Boolean

    For Each I In Me.CbListeProfile.Rows
      If I.Cells("ProfilName").Text = ProfilName Then
        I.Selected = True
        Find = True
        Exit For
      End If
    Next
    If Not Find Then
      Me.CbListeProfile.Rows(0).Selected = True
    End If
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


  Public Property PathSharedParametersFiles() As String
    Get
      Return m_PathSharedParametersFiles
    End Get
    Set(ByVal value As String)
      m_PathSharedParametersFiles = value
    End Set
  End Property

  Public Property ParameterFileName() As String
    Get
      Return m_ParameterFileName
    End Get
    Set(ByVal value As String)
      m_ParameterFileName = value
    End Set
  End Property

  Public Property ParameterFullFileName() As String
    Get
      Return m_ParameterFullFileName
    End Get
    Set(ByVal value As String)
      m_ParameterFullFileName = value
    End Set
  End Property

  Public Property SharedFileName() As String
    Get
      Return m_SharedFileName
    End Get
    Set(ByVal value As String)
      m_SharedFileName = value
    End Set
  End Property

  Public Property SharedFullFileName() As String
    Get
      Return m_SharedFullFileName
    End Get
    Set(ByVal value As String)
      m_SharedFullFileName = value
    End Set
  End Property

  Public Property ImportSharedParameters() As Boolean
    Get
      Return m_ImportSharedParameters
    End Get
    Set(ByVal value As Boolean)
      m_ImportSharedParameters = value
    End Set
  End Property


  Public Property ImportFamilyParameters() As Boolean
    Get
      Return m_ImportFamilyParameters
    End Get
    Set(ByVal value As Boolean)
      m_ImportFamilyParameters = value
    End Set
  End Property

  Public Property ListGroup() As List(Of String)
    Get
      Return m_ListGroup
    End Get
    Set(ByVal value As List(Of String))
      m_ListGroup = value
    End Set
  End Property

  Public Property GroupChecked() As List(Of Integer)
    Get
      Return m_GroupChecked
    End Get
    Set(ByVal value As List(Of Integer))
      m_GroupChecked = value
    End Set
  End Property

  Public Property GroupCheckedItem() As List(Of String)
    Get
      Return m_GroupCheckedItem
    End Get
    Set(ByVal value As List(Of String))
      m_GroupCheckedItem = value
    End Set
  End Property

  Public Property OnlyFamilyFile() As Boolean
    Get
      Return m_OnlyFamilyFile
    End Get
    Set(ByVal value As Boolean)
      m_OnlyFamilyFile = value
    End Set
  End Property

  Public Property AddInVersion() As String
    Get
      Return m_AddinVersion
    End Get
    Set(ByVal value As String)
      m_AddinVersion = value
    End Set
  End Property

  Public Property IsOtherProfilName() As Boolean
    Get
      Return m_IsOtherProfilName
    End Get
    Set(ByVal value As Boolean)
      m_IsOtherProfilName = value
    End Set
  End Property

  Public Property OtherParameterFullFileName() As String
    Get
      Return m_OtherParameterFullFileName
    End Get
    Set(ByVal value As String)
      m_OtherParameterFullFileName = value
    End Set
  End Property

  Public Property FamiliesFilesCount() As Integer
    Get
      Return m_FamiliesFilesCount
    End Get
    Set(ByVal value As Integer)
      m_FamiliesFilesCount = value
    End Set
  End Property


  Public Property FamiliesFilesInfo() As FileInfo()
    Get
      Return m_FamiliesFilesInfo
    End Get
    Set(ByVal value As FileInfo())
      m_FamiliesFilesInfo = value
    End Set
  End Property

  Public Property IncludeSubFolders() As Boolean
    Get
      Return m_IncludeSubFolders
    End Get
    Set(ByVal value As Boolean)
      m_IncludeSubFolders = value
    End Set
  End Property

  Public Property FilterFiles() As String
    Get
      Return m_FilterFiles
    End Get
    Set(ByVal value As String)
      m_FilterFiles = value
    End Set
  End Property

  ''' <summary>
  ''' Writes the settings back; with an empty add-in version nothing is written at all.
  ''' </summary>
  Private Sub SetRegValues()
    If m_AddinVersion <> String.Empty Then
      ' The families path is kept only when the dialog manages it, matching InitInternalValues,
      ' which skips reading it in that mode.
      If Not m_OnlyFamilyFile Then
        CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, _
        m_AddinVersion, "FAMILIES", "GravityFamilyBasePath", m_PathFamiliesFiles, False)
      End If

      CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, _
      m_AddinVersion, "AUTOPARAMETER", "PathParametersFiles", PathParametersFiles, False)

      CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, _
      m_AddinVersion, "AUTOPARAMETER", "FamilyFileName", m_ParameterFileName, False)

      CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, _
      m_AddinVersion, "AUTOPARAMETER", "SharedFileName", m_SharedFileName, False)

      CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, _
      m_AddinVersion, "AUTOPARAMETER", "ImportFamilyParameters", _
      m_ImportFamilyParameters, False)

      CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, _
      m_AddinVersion, "AUTOPARAMETER", "ImportSharedParameters", _
      m_ImportSharedParameters, False)

      CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, _
      m_AddinVersion, "AUTOPARAMETER", "IncludeSubFolders", _
      IncludeSubFolders, False)

      CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, _
      m_AddinVersion, "AUTOPARAMETER", "FilterFiles", m_FilterFiles, False)

      ' The user file path is saved only when the user profile is selected, so a regular profile
      ' does not overwrite the stored user path.
      If m_IsOtherProfilName Then
        CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, _
        m_AddinVersion, "AUTOPARAMETER", "OtherParameterFullFileName", _
        OtherParameterFullFileName, False)
      End If

      CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, _
      m_AddinVersion, "AUTOPARAMETER", "LastProfilParameter", _
      m_LastProfilParameter, False)
    End If
  End Sub

  ''' <summary>
  ''' Pushes the fields into the controls, recomputes full file names and existence flags, colours
  ''' missing items in light red, and sets the button states.
  ''' </summary>
  Private Sub SetValues()
    Me.ChpFamiliesFolder.Text = m_PathFamiliesFiles
    Me.ChpParametersFolder.Text = PathParametersFiles
    Me.ChpParameterFileName.Text = m_ParameterFileName
    Me.ChpSharedFileName.Text = m_SharedFileName

    Me.CkFamilyParameters.Checked = m_ImportFamilyParameters
    Me.CkSharedParameter.Checked = m_ImportSharedParameters
    Me.CkIncludeSubFolders.Checked = m_IncludeSubFolders

    Me.ChpFilterFiles.Text = m_FilterFiles

    Me.LblFamille.Enabled = Not m_OnlyFamilyFile

    Me.ChpFamiliesFolder.Enabled = Not m_OnlyFamilyFile
    Me.BtnFamilles.Enabled = Not m_OnlyFamilyFile
    Me.CkIncludeSubFolders.Enabled = Not m_OnlyFamilyFile
    Me.ChpFilterFiles.Enabled = Not m_OnlyFamilyFile
    Me.LblNbFiles.Enabled = Not m_OnlyFamilyFile
    Me.BtnRefreshFiles.Enabled = Not m_OnlyFamilyFile

    ' Full names are rebuilt on every call; a file name that is already absolute (user profile) is
    ' returned unchanged by Path.Combine.
    SharedFullFileName = Path.Combine(PathParametersFiles, Me.m_SharedFileName)
    ParameterFullFileName = Path.Combine(PathParametersFiles, Me.m_ParameterFileName)

    m_ExistSharedFileName = File.Exists(SharedFullFileName)
    m_ExistParameterFileName = File.Exists(ParameterFullFileName)

    m_ExistPathFamiliesFile = ExistFolder(m_PathFamiliesFiles)
    m_ExistPathParameterFiles = ExistFolder(m_PathParametersFiles)

    If m_ExistPathParameterFiles Then
      Me.ChpParametersFolder.BackColor = SystemColors.Window
    Else
      Me.ChpParametersFolder.BackColor = Color.FromArgb(255, 128, 128)
    End If

    If Not m_OnlyFamilyFile Then
      If m_ExistPathFamiliesFile Then
        Me.ChpFamiliesFolder.BackColor = SystemColors.Window
      Else
        Me.ChpFamiliesFolder.BackColor = Color.FromArgb(255, 128, 128)
      End If
    End If

    ' Checks the same folder as above and sets the same field colour, so this result is the one
    ' that decides the colour.
    m_ExistPathSharedParametersFiles = ExistFolder(PathParametersFiles)
    If m_ExistPathSharedParametersFiles Then
      Me.ChpParametersFolder.BackColor = SystemColors.Window
    Else
      Me.ChpParametersFolder.BackColor = Color.FromArgb(255, 128, 128)
    End If

    If m_ExistSharedFileName Then
      Me.ChpSharedFileName.BackColor = SystemColors.Window
    Else
      Me.ChpSharedFileName.BackColor = Color.FromArgb(255, 128, 128)
    End If

    If m_ExistParameterFileName Then
      Me.ChpParameterFileName.BackColor = SystemColors.Window
    Else
      Me.ChpParameterFileName.BackColor = Color.FromArgb(255, 128, 128)
    End If

    If ControlFilterFiles() Then
      Me.ChpFilterFiles.BackColor = SystemColors.Window
    Else
      Me.ChpFilterFiles.BackColor = Color.FromArgb(255, 128, 128)
    End If


    ' In family-only mode the folder and filter checks are left out and only the two files must
    ' exist.
    If m_OnlyFamilyFile Then
      Me.BtnOk.Enabled = m_ExistParameterFileName And _
                         m_ExistSharedFileName
    Else
      Me.BtnOk.Enabled = m_ExistParameterFileName And _
                         m_ExistSharedFileName And _
                         m_ExistPathParameterFiles And _
                         m_ExistPathFamiliesFile And _
                         ControlFilterFiles()
    End If
    ' Apply writes to the registry, so it needs a version for the subkey.
    Me.BtnAppliquer.Enabled = m_AddinVersion <> String.Empty


    ' Runs after SharedFullFileName has been recomputed, since the group list is read from that
    ' file.
    InitListBox()
  End Sub

  ''' <summary>
  ''' Reads the controls back into the fields and returns False, after one message per missing file,
  ''' when either parameter file does not exist. A profile row must be selected.
  ''' </summary>
  Private Function GetValues() As Boolean
    Dim Result As Boolean
    Result = True

    m_IsOtherProfilName = (Me.CbListeProfile.SelectedRow.Cells("ProfilName").Text = OtherProfilName)

    m_LastProfilParameter = Me.CbListeProfile.SelectedRow.Cells("ProfilName").Text
    m_PathFamiliesFiles = Me.ChpFamiliesFolder.Text
    m_PathParametersFiles = Me.ChpParametersFolder.Text
    m_ParameterFileName = Me.ChpParameterFileName.Text
    m_SharedFileName = Me.ChpSharedFileName.Text
    m_ImportFamilyParameters = Me.CkFamilyParameters.Checked
    m_ImportSharedParameters = Me.CkSharedParameter.Checked

    ' Uses the folder just read from the text field, so a typed folder takes effect before the
    ' existence checks.
    m_ParameterFullFileName = Path.Combine(PathParametersFiles, Me.m_ParameterFileName)
    m_SharedFullFileName = Path.Combine(PathParametersFiles, Me.m_SharedFileName)

    m_ExistParameterFileName = File.Exists(m_ParameterFullFileName)
    m_ExistSharedFileName = File.Exists(m_SharedFullFileName)

    m_IncludeSubFolders = Me.CkIncludeSubFolders.Checked
    m_FilterFiles = Me.ChpFilterFiles.Text

    If Not m_ExistParameterFileName Then
      MessageBox.Show("Le fichier paramètres <" & m_ParameterFileName & _
                      ">" & " n'existe pas pas dans le dossier : " & _
                      m_PathParametersFiles & "!.", "Erreur", MessageBoxButtons.OK, _
                      MessageBoxIcon.Exclamation)
      Result = False
    End If

    If Not m_ExistSharedFileName Then
      MessageBox.Show("Le fichier paramètres <" & _
                      m_SharedFileName & ">" & _
                      " n'existe pas pas dans le dossier : " & _
                      m_PathParametersFiles & "!.", "Erreur", _
                      MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Result = False
    End If

    ' For the user profile, the text field holds the full path, which becomes the stored user file
    ' name.
    If m_IsOtherProfilName Then
      OtherParameterFullFileName = Me.ChpParameterFileName.Text
    End If

    Return Result
  End Function

  ''' <summary>
  ''' Collects the checked groups: GroupChecked gets positions plus one (the first item gives 1) and
  ''' GroupCheckedItem gets their texts.
  ''' </summary>
  Private Sub SetGroup()
    With Me.CkBoxGroupShared
      GroupChecked.Clear()
      If .Items.Count > 0 Then
        If .CheckedItems.Count > 0 Then
          Dim I As Integer
          Dim J As Object
          For Each I In Me.CkBoxGroupShared.CheckedIndices
            GroupChecked.Add(I + 1)
          Next
          For Each J In Me.CkBoxGroupShared.CheckedItems
            GroupCheckedItem.Add(J.ToString)
          Next
        End If
      End If
    End With
  End Sub

  Private Function ExistFolder(ByVal FolderName As String) As Boolean
    ' An empty name gives False; both operands are evaluated because And does not short-circuit.
    Return Directory.Exists(FolderName) And FolderName <> String.Empty
  End Function

  ''' <summary>
  ''' Case-sensitive test, so a filter ending in ".RFA" fails here and the field turns red.
  ''' </summary>
  Private Function ControlFilterFiles() As Boolean
    Return m_FilterFiles.EndsWith(".rfa")
  End Function

  ''' <summary>
  ''' Any edited path, file name or filter re-reads all fields, redraws the form and recounts the
  ''' family files, but only once loading is done.
  ''' </summary>
  Private Sub ChpFolder_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChpParameterFileName.Validated, ChpSharedFileName.Validated, ChpFamiliesFolder.Validated, ChpParametersFolder.Validated, ChpFilterFiles.Validated
    If m_FormLoaded Then
      GetValues()
      SetValues()
      GetFamiliesFiles()
    End If
  End Sub

  Private Sub CkBoxGroupShared_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles CkBoxGroupShared.ItemCheck
    If m_FormLoaded Then
      Me.BtnAppliquer.Enabled = True
    End If
  End Sub

  Private Sub CkFamilyParameters_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CkFamilyParameters.CheckedChanged
    If m_FormLoaded Then
      Me.BtnAppliquer.Enabled = True
    End If
  End Sub

  Private Sub CkSharedParameter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CkSharedParameter.CheckedChanged
    If m_FormLoaded Then
      Me.BtnAppliquer.Enabled = True
    End If
  End Sub

  ''' <summary>
  ''' Recounts at once with the new recursion setting; this does not wait for m_FormLoaded.
  ''' </summary>
  Private Sub CkIncludeSubFolders_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CkIncludeSubFolders.CheckedChanged
    IncludeSubFolders = Me.CkIncludeSubFolders.Checked
    GetFamiliesFiles()
  End Sub

  ''' <summary>
  ''' The text field is updated before GetValues because GetValues reads the folder back from the
  ''' controls.
  ''' </summary>
  Private Sub BtnFindParameters_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnFindParameters.Click
    Dim RootFolder As Environment.SpecialFolder
    RootFolder = Environment.SpecialFolder.Desktop
    Dim FolderName As String
    FolderName = GetFolder(RootFolder, "Paramètres")
    If FolderName <> String.Empty Then
      Me.ChpParametersFolder.Text = FolderName

      m_PathParametersFiles = FolderName
      GetValues()

      SetValues()
    End If
  End Sub

  ''' <summary>
  ''' Sets the field first; SetValues copies it into the text box, and the count is refreshed after
  ''' that.
  ''' </summary>
  Private Sub BtnFamilles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnFamilles.Click
    Dim RootFolder As Environment.SpecialFolder
    RootFolder = Environment.SpecialFolder.Desktop
    Dim FolderName As String
    FolderName = GetFolder(RootFolder, "Familles")
    If FolderName <> String.Empty Then

      m_PathFamiliesFiles = FolderName

      SetValues()

      GetFamiliesFiles()
    End If
  End Sub

  ''' <summary>
  ''' Shared by both browse buttons; the button name decides which file name is replaced.
  ''' </summary>
  Private Sub BtnFileName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSharedFileName.Click, BtnFamilyFileName.Click
    Dim ButtonClick As Button
    ButtonClick = CType(sender, Button)
    Dim DialogResult As System.Windows.Forms.DialogResult
    DialogResult = Windows.Forms.DialogResult.None

    Dim ParameterFileName As String
    Dim PathName As String
    Dim ChpName As String
    Dim WhereIsOtherFileName As Boolean

    ParameterFileName = GetParameterFile(Me.ChpParametersFolder.Text, DialogResult)

    If DialogResult = Windows.Forms.DialogResult.OK Then

      PathName = Path.GetDirectoryName(ParameterFileName)
      ChpName = Path.GetFileName(ParameterFileName)
      WhereIsOtherFileName = m_IsOtherProfilName

      ' Skips the question when the file is in the current folder or the user profile is active,
      ' since that profile keeps a full path of its own.
      If Not (PathName = Me.ChpParametersFolder.Text Or WhereIsOtherFileName) Then
        If MessageBox.Show("Le dossier des paramètres n'est pas le même que celui spécifié ci-dessus !." & vbCrLf & vbCrLf & "Voulez-vous spécifier ce dossier des fichiers paramètres par défaut ?.", "Dossier des fichiers paramètres", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
          ' The field changes too, as SetValues below shows the folder from the field.
          Me.ChpParametersFolder.Text = PathName
          m_PathParametersFiles = PathName
        End If
      End If

      Select Case ButtonClick.Name
        Case "BtnFamilyFileName"
          ' For the user profile the full path is kept, so the file may sit outside the parameters
          ' folder.
          If WhereIsOtherFileName Then
            OtherParameterFullFileName = ParameterFileName
            m_ParameterFileName = ParameterFileName
          Else
            m_ParameterFileName = ChpName
          End If
        Case "BtnSharedFileName"
          m_SharedFileName = ChpName
      End Select
      SetValues()
    End If
  End Sub

  ''' <summary>
  ''' The dialog closes with OK only when both files exist; otherwise the messages from GetValues
  ''' are shown and the form stays open.
  ''' </summary>
  Private Sub BtnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOk.Click
    If GetValues() Then
      SetRegValues()
      SetGroup()
      Me.DialogResult = Windows.Forms.DialogResult.OK
      Me.Close()
    End If
  End Sub

  ''' <summary>
  ''' Saves without closing and stores each group's check state in the registry; the result of
  ''' GetValues is ignored, so missing files still show messages.
  ''' </summary>
  Private Sub BtnAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAppliquer.Click
    GetValues()
    SetRegValues()
    SetGroupIsChecked()
  End Sub

  Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
    Me.Close()
  End Sub

  Private Sub BtnRefreshFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnRefreshFiles.Click
    GetFamiliesFiles()
  End Sub

  ''' <summary>
  ''' Returns the chosen folder, or an empty string on cancel, which the callers treat as no change.
  ''' </summary>
  Private Function GetFolder(ByVal RootFolder As Environment.SpecialFolder, _
  ByVal FolderFind As String) As String
    Dim Result As String
    Dim fbdChoixRepertoireRacine As FolderBrowserDialog
    Result = String.Empty
    fbdChoixRepertoireRacine = Me.FolderBrowserDialog

    fbdChoixRepertoireRacine.Description = "Recherche le dossier des " & _
    FolderFind
    ' Cleared so the dialog does not open on the last folder chosen.
    fbdChoixRepertoireRacine.SelectedPath = String.Empty

    If fbdChoixRepertoireRacine.ShowDialog() = Windows.Forms.DialogResult.OK Then
      Result = fbdChoixRepertoireRacine.SelectedPath
    End If
    fbdChoixRepertoireRacine = Nothing
    Return Result
  End Function

  ''' <summary>
  ''' Opens a text-file picker in InitPath, or in the user's documents folder when InitPath does not
  ''' exist; DialogResult returns how the dialog closed.
  ''' </summary>
  Private Function GetParameterFile(ByVal InitPath As String, _
  ByRef DialogResult As System.Windows.Forms.DialogResult) As String
    Dim Result As String
    Dim RootFolder As Environment.SpecialFolder
    Dim Filter As String

    Dim OpenFileDialog As OpenFileDialog

    RootFolder = Environment.SpecialFolder.Personal
    Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"

    Result = String.Empty

    If Not Directory.Exists(InitPath) Then
      InitPath = System.Environment.GetFolderPath(RootFolder)
    End If

    OpenFileDialog = Me.OpenFileDialog
    With OpenFileDialog
      .InitialDirectory = InitPath
      .Filter = Filter
      .FilterIndex = 1
      .FileName = String.Empty
      DialogResult = .ShowDialog
      If DialogResult = Windows.Forms.DialogResult.OK Then
        Result = .FileName
      End If
    End With
    OpenFileDialog = Nothing
    Return Result
  End Function


  ''' <summary>
  ''' Lists the family files that match the filter and shows their count. When the path is Nothing,
  ''' in family-only mode, or when the folder does not exist, the previous array and count are kept
  ''' and returned.
  ''' </summary>
  Private Function GetFamiliesFiles() As Integer
    If m_PathFamiliesFiles IsNot Nothing Then
      If Not m_OnlyFamilyFile Then
        ' Example: a filter of "*" becomes "*.rfa"; SetValues then shows the corrected filter.
        If Not m_FilterFiles.EndsWith(".rfa") Then
          m_FilterFiles &= ".rfa"
          SetValues()
        End If

        If Directory.Exists(m_PathFamiliesFiles) Then
          Dim DirFamiliesFiles As DirectoryInfo
          DirFamiliesFiles = New DirectoryInfo(m_PathFamiliesFiles)
          ' Recursive search through GetFilesSkipDenied so that an unreadable subfolder does not
          ' abort the whole listing.
          If IncludeSubFolders Then
            m_FamiliesFilesInfo = GetFilesSkipDenied(DirFamiliesFiles, m_FilterFiles).ToArray()
          Else
            m_FamiliesFilesInfo = DirFamiliesFiles.GetFiles(m_FilterFiles, _
            SearchOption.TopDirectoryOnly)
          End If
          If m_FamiliesFilesInfo.Length = 0 Then
            Me.LblNbFiles.Text = "Aucun fichier"
          Else
            Me.LblNbFiles.Text = String.Format("( {0} ) Fichiers", FamiliesFilesInfo.Count)
          End If
          m_FamiliesFilesCount = m_FamiliesFilesInfo.Count
        End If
      End If
    End If
    Return FamiliesFilesCount
  End Function


  ''' <summary>
  ''' GetFiles with AllDirectories, skipping any folder the user may not read.
  ''' </summary>
  Private Function GetFilesSkipDenied(ByVal Folder As DirectoryInfo, ByVal Pattern As String) As List(Of FileInfo)
    Dim Result As New List(Of FileInfo)
    Try
      Result.AddRange(Folder.GetFiles(Pattern, SearchOption.TopDirectoryOnly))
      For Each SubFolder As DirectoryInfo In Folder.GetDirectories()
        Result.AddRange(GetFilesSkipDenied(SubFolder, Pattern))
      Next
    Catch Exc As UnauthorizedAccessException
    End Try
    Return Result
  End Function

  ''' <summary>
  ''' Reads the shared parameter file and returns the non-blank fields of every GROUP line. Any read
  ''' error is swallowed, so a partial or empty list is returned.
  ''' </summary>
  Private Function ListSharedGroup() As List(Of String)
    Dim ListGroup As New List(Of String)
    Dim Stream As System.IO.FileStream = Nothing
    Dim Reader As System.IO.StreamReader = Nothing

    '~~ ouvre le fichier pour la lecture
    Try
      Stream = New System.IO.FileStream(SharedFullFileName, _
      IO.FileMode.Open, System.IO.FileAccess.Read)
      Reader = New System.IO.StreamReader(Stream)

      Dim Line As String = String.Empty
      Dim NumLine As Integer = 0

      ' ReadLine returns Nothing at the end of the file; the helper assigns and tests it in one
      ' expression.
      While InlineAssignHelper(Line, Reader.ReadLine()) IsNot Nothing
        NumLine += 1
        Dim RegexMatch As Match =
        Regex.Match(Line, "^\s*$")

        If Not RegexMatch.Success Then
          ' The pattern is anchored: only a line that starts with a quote, # or * (after optional
          ' whitespace) is a comment, and the line is skipped.
          RegexMatch = Regex.Match(Line, "^\s*['#''*'].*")
          If Not RegexMatch.Success Then
            Dim SplitLine() As String
            ' Fields are split on runs of tabs, so several tabs in a row do not produce empty
            ' fields.
            SplitLine = Regex.Split(Line, "\t+")
            Dim Element As String
            ' The comparison ignores case because of Option Compare Text.
            If SplitLine(0) = "GROUP" Then
              For Each Element In SplitLine
                RegexMatch = Regex.Match(Element, "^\s*$")
                If Not RegexMatch.Success Then
                  ListGroup.Add(Element)
                End If
              Next
            End If
          End If
        End If
      End While


    Catch Exc As System.Exception
    Finally
      If Reader IsNot Nothing Then
        Reader.Close()
      End If
      If Stream IsNot Nothing Then
        Stream.Close()
      End If
    End Try
    Return ListGroup
  End Function

  ''' <summary>
  ''' Assigns Value to Target and returns it, so an assignment can be used inside a While condition.
  ''' </summary>
  Private Function InlineAssignHelper(Of T)(ByRef Target As T, ByVal Value As T) As T
    Target = Value
    Return Value
  End Function

  ''' <summary>
  ''' Rebuilds the group checklist from the shared file. With no shared file it is left empty and
  ''' disabled.
  ''' </summary>
  Private Sub InitListBox()
    With Me.CkBoxGroupShared

      Dim R As Integer

      .Items.Clear()
      .Enabled = m_ExistSharedFileName

      If m_ExistSharedFileName Then
        m_ListGroup = ListSharedGroup()
        If m_ListGroup.Count > 0 Then
          ' Example: the lines "GROUP 1 Dim" and "GROUP 2 Mat" give [GROUP,1,Dim,GROUP,2,Mat], and
          ' R=2 and R=5 pick Dim and Mat. This holds when each GROUP line has exactly three
          ' non-blank fields.
          For R = 2 To m_ListGroup.Count - 1 Step 3
            Dim Checked As Boolean
            Checked = GetGroupIsChecked(m_ListGroup(R))
            .Items.Add(m_ListGroup(R), Checked)
          Next
        End If
      End If

    End With
  End Sub

  ''' <summary>
  ''' Each group's state is a registry value named after the group plus "IsChecked"; when it is
  ''' missing, the group is unchecked.
  ''' </summary>
  Private Function GetGroupIsChecked(ByVal GroupName As String) As Boolean
    Return CsRegistre.GetRegBool(RegRootKey.HKEY_CURRENT_USER, _
    m_AddinVersion, "AUTOPARAMETER", GroupName & "IsChecked", False)
  End Function

  ''' <summary>
  ''' Writes the state of every listed group under the name that GetGroupIsChecked reads, so the
  ''' checks come back on the next load.
  ''' </summary>
  Private Sub SetGroupIsChecked()
    With Me.CkBoxGroupShared

      If .Items.Count > 0 Then
        Dim I As Integer
        For I = 0 To .Items.Count - 1
          CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, _
          m_AddinVersion, "AUTOPARAMETER", .Items(I).ToString & _
          "IsChecked", .GetItemChecked(I), False)
        Next
      End If
    End With
  End Sub

  Private Sub CbListeProfile_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles CbListeProfile.InitializeLayout
    With e.Layout
      .Appearance.BackColor = System.Drawing.Color.FromName("ControlLight")
      .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
      Me.CbListeProfile.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDown
      Me.CbListeProfile.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
      ' Typed text must match a row; otherwise ItemNotInList fires.
      Me.CbListeProfile.LimitToList = True

      .Bands(0).ColHeaderLines = 1
      With .Override
        .DefaultColWidth = Me.CbListeProfile.Width
        .DefaultRowHeight = 20
      End With
      Apparence.SetGridAppearance(e.Layout, GridAppearance.GridDefault, False)

    End With
  End Sub

  Private Sub CbListeProfile_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles CbListeProfile.InitializeRow
    ' The row's "Design" text is used as its tooltip.
    e.Row.ToolTipText = e.Row.Cells("Design").Text
  End Sub

  ''' <summary>
  ''' Choosing a profile sets the family file name from the row. For the user row this is the full
  ''' user path, which SetValues keeps as it is.
  ''' </summary>
  Private Sub CbListeProfile_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles CbListeProfile.RowSelected
    m_ParameterFileName = e.Row.Cells("TxtFileName").Text
    m_LastProfilParameter = e.Row.Cells("ProfilName").Text
    m_IsOtherProfilName = (e.Row.Cells("ProfilName").Text = OtherProfilName)
    SetValues()
  End Sub

  Private Sub CbListeProfile_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles CbListeProfile.EditorButtonClick
    ' Opens the current family parameter file in Notepad: the user path for the user profile,
    ' otherwise the file in the parameters folder.
    If e.Button.Key = "OpenFileNodePad" Then
      If m_IsOtherProfilName Then
        Process.Start("notepad.exe", m_OtherParameterFullFileName)
      Else
        Process.Start("notepad.exe", m_ParameterFullFileName)
      End If
    End If
  End Sub

  Private Sub CbListeProfile_MouseEnterElement(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs) Handles CbListeProfile.MouseEnterElement, ChpFilterFiles.MouseEnterElement
    If TypeOf e.Element Is Infragistics.Win.UltraWinEditors.EditorButtonUIElement Then
      ' A tooltip is attached only while the mouse is over an editor button of these controls.
      e.Element.ToolTipItem = New ToolTipProvider()
    End If
  End Sub

  Private Sub CbListeProfile_MouseLeaveElement(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs) Handles CbListeProfile.MouseLeaveElement, ChpFilterFiles.MouseLeaveElement
    If TypeOf e.Element Is Infragistics.Win.UltraWinEditors.EditorButtonUIElement Then
      ' Only a tooltip attached by the enter handler is removed.
      If TypeOf e.Element.ToolTipItem Is ToolTipProvider Then
        e.Element.ToolTipItem = Nothing
      End If
    End If
  End Sub

  Private Sub CbListeProfile_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CbListeProfile.KeyDown
    With e
      Select Case .KeyCode
      End Select
    End With
  End Sub

  Private Sub CbListeProfile_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CbListeProfile.Validated
    Me.CbListeProfile.Refresh()
  End Sub

  Private Sub CbListeProfile_ItemNotInList(ByVal sender As Object, _
  ByVal e As Infragistics.Win.UltraWinEditors.ValidationErrorEventArgs) _
  Handles CbListeProfile.ItemNotInList
    ' Keeps focus and beeps after the message, unless no earlier valid value exists.
    e.RetainFocus = True
    e.Beep = True

    ' Affiche un message 
    MessageBox.Show(e.InvalidText & " n'est pas une valeur valide !.", "Entrée non valide")

    If e.LastValidValue IsNot Nothing Then
      CbListeProfile.Value = e.LastValidValue
    Else
      ' With no earlier valid value the text is set to "Par défaut" and focus may leave.
      CbListeProfile.Value = "Par défaut"
      e.RetainFocus = False
    End If

  End Sub

  Private Sub CbFamilyParameterProfile_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CbFamilyParameterProfile.SelectionChanged
    m_ParameterFileName = Me.CbFamilyParameterProfile.Value.ToString.Replace(PathParametersFiles & "\", String.Empty)
    m_LastProfilParameter = Me.CbFamilyParameterProfile.SelectedItem.DisplayText
    SetValues()
  End Sub

  Private Sub ChpFilterFiles_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles ChpFilterFiles.EditorButtonClick
    ' The editor button resets the filter to its default pattern.
    m_FilterFiles = "*.rfa"
    SetValues()
  End Sub

  Private Sub BtnOpenFileFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOpenFileFolder.Click
    ' Opens the folder that holds the profile XML that was found at load.
    Process.Start("explorer.exe", Path.GetDirectoryName(Me.m_FullXmlDataFileName))
  End Sub

  ''' <summary>
  ''' Builds a bit sum from the checked items: item I (from 1) adds 2^(I-1), and item 0 is never
  ''' counted. ItemCheck fires before the state changes, so the item being toggled is read from
  ''' e.NewValue. Example: items 1 and 3 checked give the text "0+1+4" and the value 5.
  ''' </summary>
  Private Sub Cbk_UnionsMayBe_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles Cbk_UnionsMayBe.ItemCheck
    Me.ChpFormulaText.Text = String.Empty
    Dim Text As String
    Dim Result As Integer
    Dim I As Integer
    Text = "0"
    Result = 0
    For I = 1 To Cbk_UnionsMayBe.Items.Count - 1

      If e.Index = I Then
        If e.NewValue = CheckState.Checked Then
          Result += CInt(2 ^ (I - 1))
          Text &= "+" & (2 ^ (I - 1)).ToString
        End If
      Else
        If Cbk_UnionsMayBe.GetItemCheckState(I) = CheckState.Checked Then
          Result += CInt(2 ^ (I - 1))
          Text &= "+" & (2 ^ (I - 1)).ToString
        End If
      End If
    Next
    Me.ChpFormulaText.Text = Text
    Me.ChpFormulaInteger.Text = Result.ToString
  End Sub

  ''' <summary>
  ''' Same sum as the ItemCheck handler, but every item is read from its current state once the list
  ''' is validated.
  ''' </summary>
  Private Sub Cbk_UnionsMayBe_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbk_UnionsMayBe.Validated
    Me.ChpFormulaText.Text = String.Empty
    Dim Text As String
    Dim Result As Integer
    Dim I As Integer
    Text = "0"
    Result = 0

    For I = 1 To Cbk_UnionsMayBe.Items.Count - 1

      If Cbk_UnionsMayBe.GetItemCheckState(I) = CheckState.Checked Then
        Result += CInt(2 ^ (I - 1))
        Text &= "+" & (2 ^ (I - 1)).ToString
      End If

    Next

    Me.ChpFormulaText.Text = Text
    Me.ChpFormulaInteger.Text = Result.ToString
  End Sub
End Class
