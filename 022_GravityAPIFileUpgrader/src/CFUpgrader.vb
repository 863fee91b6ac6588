' Runs inside Revit as a Windows Forms dialog. It collects .rfa, .rvt and .rte files under a
' source folder and opens each one through the Revit API, which upgrades it on open. It then
' purges schemas from the document, saves it to the same relative path under a target folder and
' writes one log line per file. Folder paths, options and window size are kept in the current
' user's registry per add-in version, and two recent-folder lists feed the path combos. Load
' restores settings, a search fills m_cfiles and the list view, and Upgrade walks m_cfiles through
' ProccedUpgrade, which leaves each opened document open until the next file or the end of the run
' closes it. Option Compare Text makes every =, <> and Select Case on strings in this class ignore
' letter case, while String.Replace and Dictionary lookups stay case-sensitive.
Option Compare Text

Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.IO
Imports Autodesk.Revit.UI

Imports Gravity.API.DataExtention
Imports Gravity.WIN.Common.FilesFolders.FileFolderWinUtils
Imports Gravity.WIN.Common.MRU
Imports Gravity.WIN.Common.RegistreUtils
Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinEditors

''' <summary>
''' Form whose change handlers check m_FormLoaded, so the control values restored during Load
''' neither start a search nor enable the Apply button.
''' </summary>
Public Class CFUpgrader

#Region " Variables "

    ''' <summary>
    ''' Set True as the last step of Form_Load. Until then the checkbox handlers, the combo Enter
    ''' and Validated events and BtnAppliquer_Click do nothing, and SetEnabled leaves the upgrade
    ''' button as it is.
    ''' </summary>
    Private m_FormLoaded As Boolean
    ''' <summary>
    ''' le dossier de la source des fichiers
    ''' </summary>
    ''' <remarks></remarks>
    Private m_PathSourceFiles As String
    ''' <summary>
    ''' Source path as it stood when the source combo gained focus or when GetValues last ran;
    ''' CbSourcePath_Validated compares it with the typed text so the found list is reset only when
    ''' the source really changed.
    ''' </summary>
    Private m_HoldPathSourceFiles As String
    ''' <summary>
    ''' le dossier de destination des fichiers (après mise à niveau) 
    ''' </summary>
    ''' <remarks></remarks>
    Private m_PathCibleFiles As String
    ''' <summary>
    ''' Recomputed with Directory.Exists by SetValues and GetValues; SetEnabled uses it for the
    ''' upgrade and open-source-folder buttons.
    ''' </summary>
    Private m_ExistPathSourceFiles As Boolean
    ''' <summary>
    ''' Counterpart of the source flag for the target folder; it drives just the open-target-folder
    ''' button, since a missing target is created by Upgrade.
    ''' </summary>
    Private m_ExistPathCibleFiles As Boolean
    Private m_AppPath As String
    ''' <summary>
    ''' fichier Log
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Writer As StreamWriter = Nothing
    ''' <summary>
    ''' Inclure les sous dossiers
    ''' </summary>
    ''' <remarks></remarks>
    Private m_IncludeSubFolder As Boolean
    ''' <summary>
    ''' la liste de fichiers à mettre à niveau
    ''' </summary>
    ''' <remarks></remarks>
    Private m_cfiles As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Annuler la mise à niveau en cours
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Cancelled As Boolean = False
    ''' <summary>
    ''' Mise à niveau en cours
    ''' </summary>
    ''' <remarks></remarks>
    Private m_UpgradeProcess As Boolean = False
    ''' <summary>
    ''' la liste a été mise à niveau
    ''' </summary>
    ''' <remarks></remarks>
    Private m_IsListUpgraded As Boolean
    ''' <summary>
    ''' sélectionnés par case à cocher
    ''' </summary>
    ''' <remarks></remarks>
    Private m_SelectByCheck As Boolean
    ''' <summary>
    ''' Chargé le fichier sélectionné dans le listview
    ''' </summary>
    ''' <remarks></remarks>
    Private m_OpenFile As Boolean
    ''' <summary>
    ''' Key of the list row picked for opening; after an upgrade the keys are target paths, so the
    ''' caller receives the upgraded copy.
    ''' </summary>
    Private m_OpenFileName As String
    ''' <summary>
    ''' Liste des fichiers les plus recents
    ''' </summary>
    ''' <remarks></remarks>
    Private m_MruList As MruList
    ''' <summary>
    ''' Recent source folders as read at load, keyed by position; WriteMruList checks duplicates
    ''' against this list and takes shifted entries from it.
    ''' </summary>
    Private m_MruListPathSource As Dictionary(Of Integer, String)
    ''' <summary>
    ''' Recent target folders as read at load, used by WriteMruList the same way as the source list.
    ''' </summary>
    Private m_MruListPathCible As Dictionary(Of Integer, String)
    ''' <summary>
    ''' Nombre maximum de Valeurs
    ''' </summary>
    ''' <remarks></remarks>
    Private m_MaxMru As Integer = 8
    ''' <summary>
    ''' Nombres d'erreur de mise à niveau
    ''' </summary>
    ''' <remarks></remarks>
    Private m_UpgradeError As Integer
    ''' <summary>
    ''' Source list that WriteMruList edits and writes back to storage.
    ''' </summary>
    Private m_MruNewListPathSource As New Dictionary(Of Integer, String)
    ''' <summary>
    ''' Target list that WriteMruList edits and writes back to storage.
    ''' </summary>
    Private m_MruNewListPathCible As New Dictionary(Of Integer, String)

    ''' <summary>
    ''' Replaced by the constructor argument; it is passed to every registry call and to MruList, so
    ''' each add-in version keeps its own settings.
    ''' </summary>
    Private m_AddInVersion As String = "2024"

    ''' <summary>
    ''' The result of upgrading a single file.   
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum UpgradeStatus
        ''' <summary>
        ''' The file opened and SaveAs completed.
        ''' </summary>
        Success
        ''' <summary>
        ''' Opening failed or returned no document. The file is logged and shown in red but not
        ''' added to m_UpgradeError, so it changes neither the final status text nor the log prompt.
        ''' </summary>
        FileError
        ''' <summary>
        ''' The document opened but a later step such as closing the previous document, schema purge
        ''' or SaveAs threw; counted in m_UpgradeError.
        ''' </summary>
        AppError
        ''' <summary>
        ''' Revit raised CorruptModelException while opening; counted in m_UpgradeError.
        ''' </summary>
        CorruptModel
    End Enum

    ''' <summary>
    ''' le type de sélection
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum TypeSelection
        ''' <summary>
        ''' Unchecks every row in check mode, or clears the selection during an upgrade.
        ''' </summary>
        None
        ''' <summary>
        ''' Checks every row, or selects every row during an upgrade.
        ''' </summary>
        All
        ''' <summary>
        ''' Flips each row's check state, or adds the unselected rows to the selection during an
        ''' upgrade.
        ''' </summary>
        Inverse
    End Enum

#Region "Revit"
    ''' <summary>
    ''' Données de la commande
    ''' </summary>
    ''' <remarks></remarks>
    Dim m_CmdData As ExternalCommandData

    ''' <summary>
    ''' Revit Document object of the current file selection.
    ''' </summary>
    ''' <remarks></remarks>
    Private PreviousUIDocument As UIDocument = Nothing

    ''' <summary>
    ''' Revit Document object of the current file selection.
    ''' </summary>
    ''' <remarks></remarks>
    Private PreviousDocument As Autodesk.Revit.DB.Document = Nothing

    ''' <summary>
    ''' FamilyManager object of the current file selection.
    ''' </summary>
    ''' <remarks></remarks>
    Dim m_Manager As Autodesk.Revit.DB.FamilyManager = Nothing

#End Region

#End Region

#Region " Constructor FileUpgrader "
    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="commandData"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal commandData As Autodesk.Revit.UI.ExternalCommandData, AddInVersion As String, h As IntPtr)
        InitializeComponent

        ' Save reference to Revit app.
        m_CmdData = commandData
        m_AddInVersion = AddInVersion
        ' The MRU store is built from the version passed in, so it has to follow the assignment of
        ' m_AddInVersion.
        m_MruList = New MruList(m_AddInVersion, "FILEUPGRADER")
        m_UpgradeError = 0
        PreviousDocument = Nothing
        ' Processes pending window messages before control returns to the caller.
        System.Windows.Forms.Application.DoEvents()

    End Sub
#End Region

#Region " Load, SetRegvalues, GetRegvalues "
    ''' <summary>
    ''' Order matters: GetRegValues fills controls and fields from the registry, GetValues reads
    ''' them back from the controls, SetValues recolours the combos and ReadMruList fills the
    ''' drop-downs. m_FormLoaded goes True last so none of these steps trips the change handlers.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Mise à niveau " & m_AddInVersion & " de fichiers Revit"
        GetRegValues()
        GetValues()
        SetValues()
        ReadMruList()
        m_IsListUpgraded = False
        ' Clears the list and sets selection and checkbox style for the not-yet-upgraded state.
        SettingListView(m_IsListUpgraded, True)
        ' Runs while m_FormLoaded is still False, so it leaves the upgrade button untouched; the
        ' status it writes reflects the empty found list.
        SetEnabled()
        m_OpenFile = False
        m_OpenFileName = String.Empty
        m_FormLoaded = True

    End Sub

    ''' <summary>
    ''' Placeholder range; Upgrade sets Maximum to the number of files at the start of each run.
    ''' </summary>
    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        With ProgressBar
            .Minimum = 0
            .Maximum = 100
            .Value = 0
        End With
        Status.Text = "..."
    End Sub

    ''' <summary>
    ''' Read by the caller after the dialog closes; filled from the selected row's key.
    ''' </summary>
    Public ReadOnly Property OpenFileName As String
        Get
            Return m_OpenFileName
        End Get
    End Property

    ''' <summary>
    ''' Becomes True in OpenFileSelected and is reset at load and whenever the source folder
    ''' changes.
    ''' </summary>
    Public ReadOnly Property OpenFile As Boolean
        Get
            Return m_OpenFile
        End Get
    End Property

    ''' <summary>
    ''' GetValues copies OptIncludeSubFolder into the field during Load, so a value set before the
    ''' form loads is replaced by the checkbox state.
    ''' </summary>
    Public Property IncludeSubFolder As Boolean
        Get
            Return m_IncludeSubFolder
        End Get
        Set(ByVal value As Boolean)
            m_IncludeSubFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Writes window size, options and paths under HKEY_CURRENT_USER for this add-in version. The
    ''' paths come from the fields, so callers run GetValues first. Apply is disabled afterwards
    ''' because nothing is left to save.
    ''' </summary>
    Private Sub SetRegValues()

        CsRegistre.SetRegDword(RegRootKey.HKEY_CURRENT_USER, m_AddInVersion, "FILEUPGRADER", "Height", Me.Height, False)
        CsRegistre.SetRegDword(RegRootKey.HKEY_CURRENT_USER, m_AddInVersion, "FILEUPGRADER", "Width", Me.Width, False)
        CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, m_AddInVersion, "FILEUPGRADER", "IncludeSubFolder", OptIncludeSubFolder.Checked, False)
        CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, m_AddInVersion, "FILEUPGRADER", "OverrideFile", OptOverrideFile.Checked, False)
        CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, m_AddInVersion, "FILEUPGRADER", "NotBackupFile", OptNotBackupFile.Checked, False)
        CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, m_AddInVersion, "FILEUPGRADER", "IncludeRfaFile", CkRFA.Checked, False)
        CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, m_AddInVersion, "FILEUPGRADER", "IncludeRvtFile", CkRVT.Checked, False)
        CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, m_AddInVersion, "FILEUPGRADER", "IncludeRteFile", CkRTE.Checked, False)
        CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, m_AddInVersion, "FILEUPGRADER", "PathSourceFiles", m_PathSourceFiles, False)
        CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, m_AddInVersion, "FILEUPGRADER", "PathCibleFiles", m_PathCibleFiles, False)
        BtnAppliquer.Enabled = False
    End Sub
    ''' <summary>
    ''' Récupére les valeurs du registre
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetRegValues()
        ' 500 and 400 are used when no size is stored yet.
        Me.Height = CsRegistre.GetRegDword(RegRootKey.HKEY_CURRENT_USER, m_AddInVersion, "FILEUPGRADER", "Height", 500, False)
        Me.Width = CsRegistre.GetRegDword(RegRootKey.HKEY_CURRENT_USER, m_AddInVersion, "FILEUPGRADER", "Width", 400, False)
        ' Setting these checkboxes raises their CheckedChanged events, which are ignored because
        ' m_FormLoaded is still False.
        OptIncludeSubFolder.Checked = CsRegistre.GetRegBool(RegRootKey.HKEY_CURRENT_USER, m_AddInVersion, "FILEUPGRADER", "IncludeSubFolder", True)
        OptOverrideFile.Checked = CsRegistre.GetRegBool(RegRootKey.HKEY_CURRENT_USER, m_AddInVersion, "FILEUPGRADER", "OverrideFile", True)
        OptNotBackupFile.Checked = CsRegistre.GetRegBool(RegRootKey.HKEY_CURRENT_USER, m_AddInVersion, "FILEUPGRADER", "NotBackupFile", False)
        CkRFA.Checked = CsRegistre.GetRegBool(RegRootKey.HKEY_CURRENT_USER, m_AddInVersion, "FILEUPGRADER", "IncludeRfaFile", True)
        CkRVT.Checked = CsRegistre.GetRegBool(RegRootKey.HKEY_CURRENT_USER, m_AddInVersion, "FILEUPGRADER", "IncludeRvtFile", True)
        CkRTE.Checked = CsRegistre.GetRegBool(RegRootKey.HKEY_CURRENT_USER, m_AddInVersion, "FILEUPGRADER", "IncludeRteFile", False)
        ' Both paths fall back to the user's Documents folder when the registry holds none.
        Dim DocPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        m_PathSourceFiles = CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, m_AddInVersion, "FILEUPGRADER", "PathSourceFiles", DocPath, False)
        ' Snapshot taken so the first Validated on the source combo compares against the stored
        ' path.
        m_HoldPathSourceFiles = m_PathSourceFiles
        m_PathCibleFiles = CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, m_AddInVersion, "FILEUPGRADER", "PathCibleFiles", DocPath, False)
        ' Pushes the restored paths into the combos and recolours them.
        SetValues()
    End Sub
#End Region

#Region " ReadMruList WriteMruList, ReadFromMruList "
    ''' <summary>
    ''' Lit La Liste des Fichiers
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadMruList()

        ' Liste des dossiers Source
        m_MruList.MruListName = "MruListPathSource"
        ' The list name set just before each read selects which stored list the shared MruList
        ' object returns.
        m_MruListPathSource = m_MruList.ReadMruList()
        ' Read a second time to fill the list that WriteMruList edits and saves;
        ' m_MruListPathSource is the one it checks against.
        m_MruNewListPathSource = m_MruList.ReadMruList()

        ' Each stored folder becomes a drop-down entry.
        For Each Source As KeyValuePair(Of Integer, String) In m_MruListPathSource
            CbSourcePath.Items.Add(Source.Value)

        Next Source


        ' Liste des dossiers Cible
        m_MruList.MruListName = "MruListPathCible"
        m_MruListPathCible = m_MruList.ReadMruList()
        m_MruNewListPathCible = m_MruList.ReadMruList()
        For Each Cible As KeyValuePair(Of Integer, String) In m_MruListPathCible
            CbCiblePath.Items.Add(Cible.Value)
        Next Cible

    End Sub

    ''' <summary>
    ''' Sauvegarde La Liste Files
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WriteMruList()

        ' Adds the current source path to the recent list, with counts taken from the list read at
        ' load. An empty list gets the path at key 0. A list of 1 to 7 entries gets it at the next
        ' key unless already present. A full list of 8 puts it at key 0, moves old keys 0 to 6 to
        ' 1 to 7 and drops the entry at key 7. The combo items follow the same changes.
        Try
            With m_MruListPathSource
                Select Case True
                    Case .Count = 0
                        m_MruNewListPathSource.Add(0, CbSourcePath.Text)
                        CbSourcePath.Items.Add(CbSourcePath.Text)
                    ' And evaluates both comparisons; with 3 stored folders a new path goes in
                    ' under key 3.
                    Case .Count > 0 And .Count < m_MaxMru
                        ' ContainsValue uses ordinal equality, which Option Compare Text does not
                        ' affect, so paths that differ only in letter case are both kept.
                        If Not .ContainsValue(CbSourcePath.Text) Then
                            m_MruNewListPathSource.Add(.Count, CbSourcePath.Text)
                            CbSourcePath.Items.Add(CbSourcePath.Text)
                        End If

                    ' With m_MaxMru = 8: the new path takes key 0, old key 0 moves to 1, and so on
                    ' up to old key 6 moving to 7.
                    Case .Count = m_MaxMru
                        If Not .ContainsValue(CbSourcePath.Text) Then
                            ' effacer les items de la collection
                            m_MruNewListPathSource.Clear()

                            CbSourcePath.Items.Clear()
                            ' ajouter le dossier Source
                            m_MruNewListPathSource.Add(0, CbSourcePath.Text)
                            CbSourcePath.Items.Add(CbSourcePath.Text)

                            ' boucle d'incrementation de la collection
                            For delta As Integer = 1 To m_MaxMru - 1
                                ' delta runs from 1 to 7 and reads the previous key delta - 1 from
                                ' the list loaded at startup.
                                m_MruNewListPathSource.Add(delta, m_MruListPathSource(delta - 1))
                                CbSourcePath.Items.Add(m_MruListPathSource(delta - 1))
                            Next delta

                        End If

                End Select

            End With
            ' The stored list is cleared and then rewritten from the edited dictionary, so storage
            ' mirrors m_MruNewListPathSource.
            m_MruList.MruListName = "MruListPathSource"
            m_MruList.ClearMruList()
            m_MruList.WriteMruList(m_MruNewListPathSource)

        Catch ex As Exception
            ' A failure here is reported and does not prevent the target list below from being
            ' saved.
            MessageBox.Show("Erreur WriteMruList Source !." & vbCrLf & vbCrLf & ex.Message, "Upgrade", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try



        ' Same rules as the source list, applied to the target combo and its stored list.
        Try
            With m_MruListPathCible
                Select Case True
                    Case .Count = 0
                        m_MruNewListPathCible.Add(0, CbCiblePath.Text)
                        CbCiblePath.Items.Add(CbCiblePath.Text)
                    Case .Count > 0 And .Count < m_MaxMru
                        If Not .ContainsValue(CbCiblePath.Text) Then
                            m_MruNewListPathCible.Add(.Count, CbCiblePath.Text)
                            CbCiblePath.Items.Add(CbCiblePath.Text)
                        End If

                    Case .Count = m_MaxMru
                        If Not .ContainsValue(CbCiblePath.Text) Then
                            m_MruNewListPathCible.Clear()
                            CbCiblePath.Items.Clear()
                            ' ajouter le dossier Cible
                            m_MruNewListPathCible.Add(0, CbCiblePath.Text)
                            CbCiblePath.Items.Add(CbCiblePath.Text)

                            For delta As Integer = 1 To m_MaxMru - 1
                                m_MruNewListPathCible.Add(delta, m_MruListPathCible(delta - 1))
                                CbCiblePath.Items.Add(m_MruListPathCible(delta - 1))
                            Next delta
                        End If
                End Select
            End With
            ' As for the source list, the name selects the stored list before it is cleared and
            ' rewritten.
            m_MruList.MruListName = "MruListPathCible"
            m_MruList.ClearMruList()
            m_MruList.WriteMruList(m_MruNewListPathCible)
        Catch ex As Exception
            MessageBox.Show("Erreur WriteMruList Cible !." & vbCrLf & vbCrLf & ex.Message, "Upgrade", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same ordinal comparison as the ContainsValue calls in WriteMruList.
    ''' </summary>
    Private Function ExistMruValue(ByVal MruList As Dictionary(Of Integer, String), ByVal Value As String) As Boolean
        Return MruList.ContainsValue(Value)
    End Function
#End Region

#Region " Btn Path Source & Cible "

    ''' <summary>
    ''' The picker starts from the Desktop. A folder picked here resets the found files and any
    ''' pending open request, because they belong to the previous source.
    ''' </summary>
    Private Sub BtnPathSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPathSource.Click
        Dim OSFolder As System.Environment.SpecialFolder = System.Environment.SpecialFolder.Desktop
        Dim InitialFolder As String = String.Empty

        ' An existing folder in the combo is the one passed on as the starting selection.
        If Directory.Exists(CbSourcePath.Text) Then
            InitialFolder = CbSourcePath.Text
        End If
        Dim selectedFolder As String = GetFolder(OSFolder, "fichiers Revit", InitialFolder)
        ' GetFolder returns an empty string when the user cancels, which leaves everything
        ' unchanged.
        If selectedFolder <> String.Empty Then
            m_PathSourceFiles = selectedFolder
            ' Compared before SetValues copies the new path into the combo; case is ignored, so
            ' picking the same folder in other letter case leaves Apply disabled.
            BtnAppliquer.Enabled = m_PathSourceFiles <> CbSourcePath.Text
            SetValues()

            m_IsListUpgraded = False
            m_cfiles.Clear()
            ' Clears the list view and restores the selection style for a list not yet upgraded.
            SettingListView(m_IsListUpgraded, True)
            SetEnabled()
            m_OpenFile = False
            m_OpenFileName = String.Empty
        End If

    End Sub

    ''' <summary>
    ''' Unlike the source picker, a new target keeps the found files and starts no new search.
    ''' </summary>
    Private Sub BtnPathCible_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPathCible.Click
        Dim OSFolder As System.Environment.SpecialFolder = System.Environment.SpecialFolder.Desktop
        Dim InitialFolder As String = String.Empty

        If Directory.Exists(CbCiblePath.Text) Then
            InitialFolder = CbCiblePath.Text
        End If

        Dim selectedFolder As String = GetFolder(OSFolder, "fichiers Revit", InitialFolder)
        ' Empty means the picker was cancelled.
        If selectedFolder <> String.Empty Then
            m_PathCibleFiles = selectedFolder
            BtnAppliquer.Enabled = m_PathCibleFiles <> CbCiblePath.Text
            SetValues()

        End If

    End Sub
#End Region

#Region " Btn Upgrade "

    Private Sub BtnUpgradeFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpgradeFiles.Click

        ' Must be True before SettingListView so the list switches to extended selection without
        ' checkboxes for the results; items are not cleared here because Upgrade still reads the
        ' checked rows.
        m_IsListUpgraded = True

        ' Effacer de la liste les lignes non mises à niveau
        SettingListView(m_IsListUpgraded, False)

        ' Upgrade closes its last document but keeps the reference; clearing it here and after the
        ' run stops the next ProccedUpgrade from closing a document that is already closed.
        PreviousDocument = Nothing

        Upgrade()

        ' Upgrade resets m_UpgradeError, so this count covers this run only, as its log does.
        If m_UpgradeError = 0 Then
            Status.Text = "Mise à niveau terminé..."

        Else
            Status.Text = "Mise à niveau terminé... Avec " & m_UpgradeError.ToString & " Erreur(s) "

        End If

        ' Re-enabled after the run so the settings used can be saved and the dialog closed.
        BtnAppliquer.Enabled = True
        BtnClose.Enabled = True
        PreviousDocument = Nothing

        ' Only AppError and CorruptModel raise the count, so a run whose failures are all
        ' FileError does not offer the log.
        If m_UpgradeError > 0 Then
            If MessageBox.Show("Des erreurs ce sont produites lors de la mise à niveau de fichiers !." & vbCrLf & vbCrLf & "Voulez-vous ouvrir le fichier log ?.", "Fichier log", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                OpenLogFile()
            End If
        End If

    End Sub
#End Region

#Region " Btn Cancel "
    ''' <summary>
    ''' During a run this click is handled through the Application.DoEvents call in the Upgrade
    ''' loop, which then sees m_Cancelled before opening the next file.
    ''' </summary>
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click

        ' Si la mise à niveau est en cour
        ' on interrompt la mise à niveau
        If m_UpgradeProcess Then
            m_Cancelled = True
        Else
            Me.Close()

        End If

    End Sub
#End Region

#Region " Btn Appliquer , Close, RechercheFiles "
    ''' <summary>
    ''' Refreshes the fields from the controls before writing them to the registry, then saves both
    ''' recent-folder lists.
    ''' </summary>
    Private Sub BtnAppliquer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAppliquer.Click
        If m_FormLoaded Then
            GetValues()
            SetRegValues()
            WriteMruList()

        End If
    End Sub

    ''' <summary>
    ''' Saves the settings but, unlike Apply, not the recent-folder lists.
    ''' </summary>
    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click

        GetValues()
        SetRegValues()
        Me.Close()

    End Sub

    Private Sub BtnRechercheFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRechercheFiles.Click
        ClearAndFindFiles()
    End Sub

    ''' <summary>
    ''' FindFiles searches from the combo text but maps paths with m_PathSourceFiles, so both must
    ''' hold the same folder; the list view is emptied only after the search returns.
    ''' </summary>
    Private Sub ClearAndFindFiles()

        m_IsListUpgraded = False
        SettingListView(m_IsListUpgraded, False)
        m_cfiles.Clear()
        ' FindFiles returns a fresh list that replaces m_cfiles.
        m_cfiles = FindFiles()

        ListViewLog.Items.Clear()
        If m_cfiles.Count > 0 Then

            For Each file In m_cfiles
                ' Each row starts with an empty status column.
                AddFindFileItem(file, String.Empty)
            Next file

            ' rafraichier l'affichage
            ListViewLog.PerformAction(UltraListViewAction.FitColumnsToItems)
            ' ********
            ListViewLog.Refresh()
            ' For 12 files the status reads "12 Fichier(s) trouvé(s)...".
            Status.Text = m_cfiles.Count.ToString & " Fichier(s) trouvé(s)..."

        Else
            MessageBox.Show("Aucun Fichier trouvé", "Recherche des fichiers Revit", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Status.Text = "Aucun Fichier trouvé..."
        End If
        ' Every branch of SetEnabled writes the status, so the text set just above is replaced by
        ' the count of files to upgrade.
        SetEnabled()

    End Sub


#End Region

#Region " Panel List SelectFiles "

    ''' <summary>
    ''' Dispatch is by control name, compared ignoring case under Option Compare Text; renaming a
    ''' button stops its branch from matching.
    ''' </summary>
    Private Sub BtnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelectNone.Click, BtnSelectAll.Click, BtnSelectInverse.Click

        Select Case DirectCast(sender, UltraButton).Name

            Case "BtnSelectNone"
                LwSelect(TypeSelection.None)

            Case "BtnSelectAll"
                LwSelect(TypeSelection.All)

            Case "BtnSelectInverse"
                LwSelect(TypeSelection.Inverse)

        End Select
        ' LwSelect runs with list events disabled, so the status and button state are refreshed
        ' once here.
        SetEnabled()

    End Sub

#End Region

#Region " Option Check Events "


    ''' <summary>
    ''' A changed file type makes the found list stale, so both m_cfiles and the list view are
    ''' emptied and the user must search again.
    ''' </summary>
    Private Sub CkTypes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CkRVT.CheckedChanged, CkRFA.CheckedChanged, CkRTE.CheckedChanged
        If m_FormLoaded Then
            BtnAppliquer.Enabled = True
            m_cfiles.Clear()
            ListViewLog.Items.Clear()
            SetEnabled()

        End If
    End Sub

    ''' <summary>
    ''' The subfolder option starts a new search at once; the overwrite and backup options just mark
    ''' settings as unsaved, even though the overwrite option also changes which files FindFiles
    ''' keeps.
    ''' </summary>
    Private Sub Opt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptOverrideFile.CheckedChanged, OptIncludeSubFolder.CheckedChanged, OptNotBackupFile.CheckedChanged
        Dim Opt As CheckBox = DirectCast(sender, CheckBox)
        If m_FormLoaded Then
            If Opt.Name = "OptIncludeSubFolder" Then
                ' The field is set before ClearAndFindFiles because FindFiles reads
                ' m_IncludeSubFolder, not the checkbox.
                m_IncludeSubFolder = OptIncludeSubFolder.Checked
                ClearAndFindFiles()
            End If
            BtnAppliquer.Enabled = True
        End If
    End Sub
#End Region

#Region " GetFolder "
    ''' <summary>
    ''' Recherche d'un dossier 
    ''' </summary>
    ''' <param name="RootFolder"></param>
    ''' <param name="FolderFind"></param>
    ''' <param name="SelectedPath"></param>
    ''' <returns>selectedFolder</returns>
    ''' <remarks></remarks>
    Private Function GetFolder(RootFolder As System.Environment.SpecialFolder, FolderFind As String, SelectedPath As String) As String
        Dim selectedFolder As String = String.Empty
        Dim InitialFolder As String = System.Environment.GetFolderPath(RootFolder)
        Dim Canceled As Boolean

        Dim ReturnedFolder As String = FindPath(Canceled, "Recherche le dossier des " & FolderFind, InitialFolder)
        ' FindPath reports through Canceled whether a folder was chosen. When it is True, an
        ' empty string is returned.
        If Canceled = False Then
            selectedFolder = ReturnedFolder
        End If
        Return selectedFolder
    End Function

#End Region

#Region " CbSourcePath & CbCiblePath Events "
    ''' <summary>
    ''' Runs after Validating accepted the text, so the source folder exists; nothing changes when
    ''' the text matches the snapshot taken on Enter.
    ''' </summary>
    Private Sub CbSourcePath_Validated(sender As Object, e As EventArgs) Handles CbSourcePath.Validated
        If m_FormLoaded Then
            If m_HoldPathSourceFiles <> CbSourcePath.Text Then
                ' Evaluated before GetValues overwrites m_PathSourceFiles, so Apply is enabled
                ' when the typed folder differs from the current field value.
                BtnAppliquer.Enabled = m_PathSourceFiles <> CbSourcePath.Text
                GetValues()
                SetValues()

                ' A new source invalidates the found files and any pending open request.
                m_IsListUpgraded = False
                m_cfiles.Clear()
                SettingListView(m_IsListUpgraded, True)
                SetEnabled()
                m_OpenFile = False
                m_OpenFileName = String.Empty
            End If

        End If
    End Sub

    ''' <summary>
    ''' Cancelling keeps focus in the combo until the text names an existing folder, so Validated is
    ''' not raised for a missing source.
    ''' </summary>
    Private Sub CbSourcePath_Validating(sender As Object, e As CancelEventArgs) Handles CbSourcePath.Validating
        If Not Directory.Exists(CbSourcePath.Text) Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Snapshot later compared by CbSourcePath_Validated.
    ''' </summary>
    Private Sub CbSourcePath_Enter(sender As Object, e As EventArgs) Handles CbSourcePath.Enter
        If m_FormLoaded Then
            m_HoldPathSourceFiles = m_PathSourceFiles
        End If
    End Sub

    ''' <summary>
    ''' The target has no Validating check, so it may name a folder that does not exist yet; Upgrade
    ''' creates it.
    ''' </summary>
    Private Sub CbCiblePath_Validated(sender As Object, e As EventArgs) Handles CbCiblePath.Validated
        If m_FormLoaded Then
            BtnAppliquer.Enabled = m_PathCibleFiles <> CbCiblePath.Text
            GetValues()
            SetValues()
            SetEnabled()

        End If
    End Sub

#End Region

#Region " FindFiles, SetValues, GetValues, SetEnabled "

    ''' <summary>
    ''' Collects files for each checked type, in the order .rfa, .rvt, .rte, from the folder in the
    ''' source combo. When overwriting is off it drops every file whose mirrored target already
    ''' exists. With source S and target T, S\sub\a.rfa maps to T\sub\a.rfa and is kept only if that
    ''' target file is missing.
    ''' </summary>
    Private Function FindFiles() As List(Of String)
        Dim TypeFiles As List(Of String) = New List(Of String)
        Dim SelectFiles As List(Of String) = New List(Of String)

        If CkRFA.Checked Then
            TypeFiles.AddRange(GetRevitFiles(CbSourcePath.Text, "*.rfa", m_IncludeSubFolder))
        End If

        If CkRVT.Checked Then
            TypeFiles.AddRange(GetRevitFiles(CbSourcePath.Text, "*.rvt", m_IncludeSubFolder))
        End If

        If CkRTE.Checked Then
            TypeFiles.AddRange(GetRevitFiles(CbSourcePath.Text, "*.rte", m_IncludeSubFolder))
        End If
        If OptOverrideFile.Checked Then
            ' With overwrite on, every found file is kept, existing targets included.
            SelectFiles = TypeFiles
        ElseIf TypeFiles.Count > 0 Then
            For Each ft In TypeFiles
                ' String.Replace is case-sensitive and replaces every occurrence, so the mapping
                ' depends on found paths containing m_PathSourceFiles in the same letter case.
                If Not File.Exists(ft.Replace(m_PathSourceFiles, m_PathCibleFiles)) Then
                    SelectFiles.Add(ft)
                End If
            Next ft
        End If
        Return SelectFiles
    End Function

    ''' <summary>
    ''' Set les Values des paramètres sources
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetValues()
        ' Placeholder; SetEnabled at the end writes the real status.
        Status.Text = "..."
        CbSourcePath.Text = m_PathSourceFiles
        CbCiblePath.Text = m_PathCibleFiles
        ' The flags come from the fields, which the combos were just set to match.
        m_ExistPathSourceFiles = Directory.Exists(m_PathSourceFiles)
        m_ExistPathCibleFiles = Directory.Exists(m_PathCibleFiles)
        ' A missing source folder is shown in pink.
        If m_ExistPathSourceFiles Then
            CbSourcePath.BackColor = SystemColors.Window
        Else
            CbSourcePath.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        End If

        ' The target is flagged just when empty, since a missing target folder is created during
        ' the upgrade.
        If m_PathCibleFiles <> String.Empty Then
            CbCiblePath.BackColor = SystemColors.Window
        Else
            CbCiblePath.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        End If
        SetEnabled()
    End Sub

    ''' <summary>
    ''' Récupére les Values des paramètres sources
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetValues() As Boolean

        ' Returns True in every case; all callers ignore the result.
        Dim Result As Boolean = True

        ' Copies the combo texts into the fields and moves the snapshot along, so later Validated
        ' events compare against these values.
        m_PathSourceFiles = CbSourcePath.Text
        m_HoldPathSourceFiles = m_PathSourceFiles
        m_PathCibleFiles = CbCiblePath.Text
        m_ExistPathSourceFiles = Directory.Exists(m_PathSourceFiles)
        m_ExistPathCibleFiles = Directory.Exists(m_PathCibleFiles)
        m_IncludeSubFolder = OptIncludeSubFolder.Checked
        Return Result

    End Function

    ''' <summary>
    ''' Active ou Non des controls
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetEnabled()

        If m_FormLoaded Then
            ' The upgrade needs an existing source, a non-empty target different from the source
            ' (compared ignoring case) and at least one found file; before Load ends this step is
            ' skipped.
            BtnUpgradeFiles.Enabled = (m_ExistPathSourceFiles And m_PathCibleFiles <> String.Empty And m_PathSourceFiles <> m_PathCibleFiles And m_cfiles.Count > 0)
        End If

        BtnOpenPathSource.Enabled = m_ExistPathSourceFiles
        BtnOpenPathCible.Enabled = m_ExistPathCibleFiles
        ' The three select buttons act on check boxes, so they are usable only in check mode.
        BtnSelectNone.Enabled = m_SelectByCheck
        BtnSelectAll.Enabled = m_SelectByCheck
        BtnSelectInverse.Enabled = m_SelectByCheck
        ' Check mode cannot be toggled while no files are found or an upgrade runs.
        BtnSelectByCheck.Enabled = m_cfiles.Count > 0 And Not m_UpgradeProcess

        ' In check mode the count shown and required is the number of checked rows; otherwise it
        ' is the whole found list.
        Select Case m_SelectByCheck
            Case True
                Select Case True
                    Case ListViewLog.CheckedItems.Count = 0
                        Status.Text = "Aucun Fichier sera mis à niveau..."
                    Case ListViewLog.CheckedItems.Count = 1
                        Status.Text = "1 Fichier sera mis à niveau..."
                    Case ListViewLog.CheckedItems.Count > 1
                        Status.Text = ListViewLog.CheckedItems.Count.ToString & " Fichiers seront mis à niveau..."
                End Select

                ' ANDed onto the result above, so check mode also needs at least one checked row.
                BtnUpgradeFiles.Enabled = BtnUpgradeFiles.Enabled And ListViewLog.CheckedItems.Count > 0
                ToolTip1.SetToolTip(BtnUpgradeFiles, "Mettre à niveau les fichiers sélectionnés...")

            Case False
                Select Case True
                    Case m_cfiles.Count = 0
                        Status.Text = "Aucun Fichier sera mis à niveau..."
                    Case m_cfiles.Count = 1
                        Status.Text = "1 Fichier sera mis à niveau..."
                    Case m_cfiles.Count > 1
                        Status.Text = m_cfiles.Count.ToString & " Fichiers seront mis à niveau..."
                End Select
                ' Repeats the found-files condition already present in the rule above.
                BtnUpgradeFiles.Enabled = BtnUpgradeFiles.Enabled And m_cfiles.Count > 0
                ToolTip1.SetToolTip(BtnUpgradeFiles, "Mettre à niveau les fichiers de la liste...")

        End Select

        ' The context-menu entries mirror the panel buttons.
        TsSelectNone.Enabled = BtnSelectNone.Enabled
        TsSelectAll.Enabled = BtnSelectAll.Enabled
        TsSelectInverse.Enabled = BtnSelectInverse.Enabled
        ' ListViewLog_ItemSelectionChanged also sets this entry and adds the condition that the
        ' list has been upgraded; whichever runs last decides.
        TsOpenFile.Enabled = ListViewLog.SelectedItems.Count = 1

    End Sub

#End Region

#Region " Upgrade "

    ''' <summary>
    ''' Runs the whole batch on the UI thread, pumping messages once per writable file so Cancel and
    ''' redraws get through. Read-only files are skipped without a log line, and any exception
    ''' raised outside ProccedUpgrade ends the loop.
    ''' </summary>
    Private Sub Upgrade()

        ' While this is True, Cancel sets m_Cancelled instead of closing and LwSelect works on the
        ' selection instead of check boxes.
        m_UpgradeProcess = True
        m_Cancelled = False
        ' The count starts at 0 each run, matching the fresh log.
        m_UpgradeError = 0
        BtnUpgradeFiles.Enabled = False

        ' Covers a target typed as a folder that does not exist yet.
        If Not Directory.Exists(m_PathCibleFiles) Then
            Directory.CreateDirectory(m_PathCibleFiles)
        End If
        ' Les fichiers à mettre à niveau
        If m_SelectByCheck Then
            ' prendre la liste check
            With ListViewLog.CheckedItems
                ' Check mode replaces the found list with the checked rows; this must happen
                ' before the list view is cleared below.
                m_cfiles.Clear()
                For Each v As UltraListViewItem In ListViewLog.CheckedItems
                    ' The row key is read back as the source path of the file.
                    m_cfiles.Add(v.Key)
                Next v
            End With

        End If

        ' effacer la liste des fichiers
        ListViewLog.Items.Clear()

        ' Initialize progress bar.
        With ProgressBar
            .Minimum = 0
            ' Each file, read-only ones included, advances the bar by 1, so it ends at
            ' m_cfiles.Count.
            .Maximum = m_cfiles.Count
            .Value = 0
        End With

        If m_cfiles.Count > 0 Then
            ' File.CreateText replaces any log left by an earlier run in the same target folder.
            m_Writer = File.CreateText(Path.Combine(m_PathCibleFiles, "UpgraderLog.txt"))

            Try

                For Each ft In m_cfiles

                    Status.Text = "Traitement de " & ft & "..."

                    ' Mirrors the source path into the target folder: S\sub\a.rvt becomes
                    ' T\sub\a.rvt.
                    Dim file_target = ft.Replace(m_PathSourceFiles, m_PathCibleFiles)
                    Dim split_target = Path.GetDirectoryName(file_target)

                    ' Creates nested target subfolders as they are needed.
                    If Not Directory.Exists(split_target) Then
                        Directory.CreateDirectory(split_target)
                    End If

                    ' A read-only source gets no row and no log line.
                    If Not IsFileReadOnly(ft) Then
                        ' Lets pending clicks run, Cancel included, before the next file is
                        ' opened.
                        Application.DoEvents()
                        ' Stop if cancellation is pending.
                        If m_Cancelled Then
                            ' Leaves the remaining files unprocessed; the log is closed in
                            ' Finally.
                            Exit For
                        End If
                        Dim OpStr As String = String.Empty
                        Dim ErrorMessage As String = String.Empty
                        Dim ErasedSchema As Integer = 0
                        ' ErasedSchema and ErrorMessage come back through ByRef.
                        Dim us As UpgradeStatus = ProccedUpgrade(ft, file_target, OptNotBackupFile.Checked, ErasedSchema, ErrorMessage)

                        Select Case us
                            Case UpgradeStatus.Success
                                ' A successful file is the one outcome that updates the status
                                ' line here.
                                Status.Text = ft.Replace(m_PathSourceFiles, "..\") & "  > mis à niveau..."

                                ' With 2 erased schemas the text is " > a été mis à niveau 2
                                ' Schema(s) supprimé(s)...".
                                OpStr = String.Format(" > a été mis à niveau {0} Schema(s) supprimé(s)...", ErasedSchema)

                            Case UpgradeStatus.AppError
                                OpStr = " > a une Erreur : " & ErrorMessage
                                m_UpgradeError += 1

                            Case UpgradeStatus.FileError
                                ' FileError lines carry no message and leave m_UpgradeError
                                ' unchanged.
                                OpStr = " > a une Erreur"

                            Case UpgradeStatus.CorruptModel
                                OpStr = " > est ou semble corrompu : " & ErrorMessage
                                m_UpgradeError += 1

                        End Select
                        ' The row shows a tick or cross icon and a status coloured by result.
                        AddUpdateFileItem(ft, OpStr, us)
                        ' One line per processed file: full source path followed by the outcome
                        ' text.
                        m_Writer.WriteLine(ft & OpStr)

                        ' Force flush.
                        m_Writer.Flush()

                    End If

                    ProgressBar.Value += 1
                    StatusStrip.Refresh()

                Next ft
            Catch ex As Exception
                ' Ends the whole run; ProccedUpgrade catches its own exceptions, so per-file Revit
                ' errors do not arrive here.
                MessageBox.Show("Une Erreur c'est produite lors de la mise à niveau !." & vbCrLf & vbCrLf & ex.Message, "Upgrade", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' Runs on completion, cancel or error, so the log file is released.
                If m_Writer IsNot Nothing Then
                    m_Writer.Close()
                    m_Writer.Dispose()
                End If
            End Try
        End If

        ' The document from the last processed file is still open; it is closed without saving,
        ' and its ".0001" backup is deleted when backups are not wanted.
        If PreviousDocument IsNot Nothing Then
            Dim sPath = Path.GetDirectoryName(PreviousDocument.PathName)
            Dim sName = Path.GetFileNameWithoutExtension(PreviousDocument.PathName)
            Dim sExt = Path.GetExtension(PreviousDocument.PathName)

            PreviousDocument.Close(False)

            If OptNotBackupFile.Checked Then
                ' File.Delete does nothing when the backup file is absent.
                File.Delete(Path.Combine(sPath, sName & ".0001" & sExt))
            End If
        End If

        ' The bar returns to 0 once the run ends.
        ProgressBar.Value = 0
        StatusStrip.Refresh()
        ' From here Cancel closes the dialog again.
        m_UpgradeProcess = False
    End Sub

#Region "Fichiers"
    ''' <summary>
    ''' Mise à niveau
    ''' </summary>
    ''' <param name="sFileName"></param>
    ''' <param name="cFileName"></param>
    ''' <param name="NotBackupFile"></param>
    ''' <param name="ErasedSchema"></param>
    ''' <param name="ErrorMessage"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ProccedUpgrade(sFileName As String, cFileName As String, NotBackupFile As Boolean, ByRef ErasedSchema As Integer, ByRef ErrorMessage As String) As UpgradeStatus

        ' Returns the outcome and leaves the opened document in PreviousDocument, so at most the
        ' previous and the current document are open at once. The previous one is closed after the
        ' current file opens; when opening fails it stays open until a later file opens or the run
        ' ends.
        Dim us As UpgradeStatus = UpgradeStatus.Success
        Dim doc As Autodesk.Revit.DB.Document = Nothing


        ' Open the file.
        Try
            doc = m_CmdData.Application.Application.OpenDocumentFile(sFileName)

        Catch ex As Autodesk.Revit.Exceptions.CorruptModelException
            ErrorMessage = ex.Message
            us = UpgradeStatus.CorruptModel
            Return us

        Catch ex As Exception
            ' If opening the file fails for any other reason-- such as the file
            ' was open by another program, it's not even a Revit file, etc.-- 
            ' mark it as failed and go on to the next file.
            ErrorMessage = ex.Message
            us = UpgradeStatus.FileError
            Return us

        End Try

        ' It is possible that OpenDocumentFile returned null with no exception, 
        ' if Revit failed to open the file for some reason.
        If doc Is Nothing Then
            us = UpgradeStatus.FileError
            Return us
        End If

        ' If OpenDocumentFile worked, the document was upgraded when it was 
        ' opened. Therefore, this command should immediately save the file.
        Try
            ' Closes the document kept from the previous file without saving; its path parts are
            ' read first because the backup name is built from them after Close.
            If PreviousDocument IsNot Nothing Then
                Dim sPath = Path.GetDirectoryName(PreviousDocument.PathName)
                Dim sName = Path.GetFileNameWithoutExtension(PreviousDocument.PathName)
                Dim sExt = Path.GetExtension(PreviousDocument.PathName)

                PreviousDocument.Close(False)
                ' For a document a.rfa, the file a.0001.rfa beside it is deleted.
                If NotBackupFile Then
                    Dim pathDelete = Path.Combine(sPath, sName & ".0001" & sExt)
                    If File.Exists(pathDelete) Then
                        Try
                            ' A backup that cannot be deleted for lack of access is left in place;
                            ' any other deletion error falls to the outer handler and marks this
                            ' file as AppError.
                            File.Delete(pathDelete)
                        Catch ex As System.UnauthorizedAccessException
                        End Try
                    End If
                End If
            End If

            ' Compared ignoring case under Option Compare Text, so ".RFA" also takes the family
            ' branch.
            Select Case Path.GetExtension(sFileName)
                Case ".rvt"


                Case ".rfa"
                    ' get FamilyManager.
                    m_Manager = doc.FamilyManager

                    ' Reads each family parameter without changing the document.
                    GetParameters(m_Manager)

                Case ".rte"


            End Select

            ' Purger les schema
            ErasedSchema = PurgeHoldSchema(doc)

            ' Saving follows the purge, so the saved copy no longer holds the erased schemas;
            ' PurgeHoldSchema keeps them when the document is read-only or workshared.
            Dim svo As Autodesk.Revit.DB.SaveAsOptions = New Autodesk.Revit.DB.SaveAsOptions()

            ' Limits the saved copy to one backup file.
            svo.MaximumBackups = 1
            ' Overwriting is allowed only when the option is on and the target exists; with the
            ' option off, FindFiles already dropped files whose target existed.
            If OptOverrideFile.Checked And File.Exists(cFileName) Then
                svo.OverwriteExistingFile = True
                doc.SaveAs(cFileName, svo)
            Else
                svo.OverwriteExistingFile = False
                doc.SaveAs(cFileName, svo)
            End If

            ' le document sera fermé au traitement du fichier suivant
            PreviousDocument = doc
            us = UpgradeStatus.Success

        Catch ex As Autodesk.Revit.Exceptions.InvalidOperationException
            ' PreviousDocument is set in these catch blocks as well as after SaveAs, so a document
            ' that opened but failed later is still closed by the next file or the end of the run.
            PreviousDocument = doc
            ErrorMessage = ex.Message
            us = UpgradeStatus.AppError

        Catch ex As Exception
            PreviousDocument = doc
            us = UpgradeStatus.AppError
            ErrorMessage = ex.Message

        End Try

        Return us

    End Function

    ''' <summary>
    ''' Passes through the result of UIDocument.SaveAndClose; the parameter hides the
    ''' PreviousDocument field inside this function.
    ''' </summary>
    Private Function SaveAndCloseDocument(ByVal PreviousDocument As UIDocument) As Boolean
        Return PreviousDocument.SaveAndClose()
    End Function

    ''' <summary>
    ''' Tests the read-only attribute of the file through FileInfo.
    ''' </summary>
    Public Function IsFileReadOnly(ByVal FileName As String) As Boolean
        Dim fi As FileInfo = New FileInfo(FileName)
        Return fi.IsReadOnly
    End Function
#End Region

#Region "Type Fichiers"
    ''' <summary>
    ''' Chargement Parameters d'une famille
    ''' </summary>
    ''' <param name="fManager"></param>
    ''' <remarks></remarks>
    Private Sub GetParameters(ByVal fManager As Autodesk.Revit.DB.FamilyManager)

        ' Reads each parameter's name and, where a formula can be assigned, its formula into
        ' locals that go no further; the document is not modified.
        For Each fParam As Autodesk.Revit.DB.FamilyParameter In fManager.Parameters
            Dim pName As String = fParam.Definition.Name

            If fParam.CanAssignFormula Then
                Dim pFormule As String = fParam.Formula
            End If

        Next fParam


    End Sub
    ''' <summary>
    ''' Purger les Schema 
    ''' </summary>
    ''' <param name="Doc"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PurgeHoldSchema(Doc As Autodesk.Revit.DB.Document) As Integer
        ' Called before every purge attempt.
        CsSchemaUtils.ListSchemaRgy()
        Dim ErasedSchema As Integer = 0
        ' A read-only or workshared document returns 0 and keeps its schemas.
        If Not Doc.IsReadOnly And Not Doc.IsWorkshared Then
            ErasedSchema += CsSchemaUtils.EraseHoldSchemaAndAllEntities(Doc, False)
        End If
        Return ErasedSchema

    End Function
#End Region

    Private Sub BtnOpenPathSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOpenPathSource.Click
        ' The path is quoted so a folder name with spaces reaches Explorer as one argument.
        System.Diagnostics.Process.Start("explorer.exe", """" & CbSourcePath.Text & """")
    End Sub

    Private Sub BtnOpenPathCible_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOpenPathCible.Click
        System.Diagnostics.Process.Start("explorer.exe", """" & CbCiblePath.Text & """")
    End Sub

#End Region

#Region " Liste Upgrade "

    ''' <summary>
    ''' Three states: after an upgrade, extended selection and no check boxes; before it in check
    ''' mode, single selection with check boxes; otherwise single selection without them. ClearList
    ''' decides whether rows are removed first.
    ''' </summary>
    Private Sub SettingListView(ByVal IsListUpgraded As Boolean, ByVal ClearList As Boolean)

        With ListViewLog

            If ClearList Then
                .Items.Clear()

            End If

            If IsListUpgraded Then
                .ItemSettings.SelectionType = SelectionType.Extended
                .ViewSettingsDetails.CheckBoxStyle = CheckBoxStyle.None

            Else
                If m_SelectByCheck Then
                    .ItemSettings.SelectionType = SelectionType.Single
                    .ViewSettingsDetails.CheckBoxStyle = CheckBoxStyle.CheckBox
                Else
                    .ItemSettings.SelectionType = SelectionType.Single
                    .ViewSettingsDetails.CheckBoxStyle = CheckBoxStyle.None

                End If

            End If
        End With
    End Sub

    ''' <summary>
    ''' Builds a found-file row: the icon comes from the file extension, the shown value is the path
    ''' relative to the source, and the Status argument fills the first sub-item. That parameter
    ''' hides the form's Status label inside this method.
    ''' </summary>
    Private Sub AddFindFileItem(ByVal File As String, ByVal Status As String)
        Dim UltraListViewItem As UltraListViewItem = New UltraListViewItem(File)
        Dim hIcon As IntPtr = IntPtr.Zero
        Dim dwsize = IconSize.Small

        Dim HIC As Bitmap = DrawUtility.IconToBitmap(FileSystemSupport.IconFromFileExtension(Path.GetExtension(File), dwsize, hIcon))
        With UltraListViewItem
            .Appearance.Image = HIC
            ' With source S, S\sub\a.rfa is shown as ..\sub\a.rfa.
            .Value = File.Replace(m_PathSourceFiles, "..")

        End With

        ' Items.Add returns the new row's index, which sets alternating colours: index 0 white
        ' with black text, index 1 light grey with blue text.
        Select Case (ListViewLog.Items.Add(UltraListViewItem) Mod 2 = 0)
            Case True
                UltraListViewItem.Appearance.BackColor = Color.White
                UltraListViewItem.Appearance.ForeColor = Color.Black

            Case False
                UltraListViewItem.Appearance.BackColor = Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
                UltraListViewItem.Appearance.ForeColor = Color.Blue
        End Select
        ' The status column starts with the text passed in, empty for a fresh search.
        UltraListViewItem.SubItems(0).Value = Status


    End Sub

    ''' <summary>
    ''' Builds a result row like AddFindFileItem but with a tick or cross icon and the target path
    ''' as key, so opening a row hands the caller the upgraded file.
    ''' </summary>
    Private Sub AddUpdateFileItem(ByVal File As String, ByVal Status As String, UpgradeResult As UpgradeStatus)

        Dim UltraListViewItem As UltraListViewItem = New UltraListViewItem(File)
        ' IIf evaluates both resources before picking one by result.
        Dim HIC As Bitmap = DrawUtility.IconToBitmap(CType(IIf(UpgradeResult = UpgradeStatus.Success, My.Resources.CheckYes, My.Resources.CheckNo), Icon))
        With UltraListViewItem
            .Appearance.Image = HIC
            .Value = File.Replace(m_PathSourceFiles, "..")
            ' S\sub\a.rfa gets the key T\sub\a.rfa.
            .Key = File.Replace(m_PathSourceFiles, m_PathCibleFiles)

        End With

        Select Case (ListViewLog.Items.Add(UltraListViewItem) Mod 2 = 0)
            Case True
                UltraListViewItem.Appearance.BackColor = Color.White
                UltraListViewItem.Appearance.ForeColor = Color.Black

            Case False
                UltraListViewItem.Appearance.BackColor = Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
                UltraListViewItem.Appearance.ForeColor = Color.Blue
        End Select
        With UltraListViewItem.SubItems(0)
            .Value = Status
            ' Every outcome except Success shows its status text in red.
            Select Case UpgradeResult
                Case UpgradeStatus.Success
                    .Appearance.ForeColor = Color.Black

                Case UpgradeStatus.AppError
                    .Appearance.ForeColor = Color.Red

                Case UpgradeStatus.FileError
                    .Appearance.ForeColor = Color.Red

                Case UpgradeStatus.CorruptModel
                    .Appearance.ForeColor = Color.Red

            End Select
        End With

        ' rafraichier l'affichage
        ListViewLog.PerformAction(UltraListViewAction.FitColumnsToItems)
        ' ********
        ListViewLog.Refresh()

    End Sub

    ''' <summary>
    ''' List events are switched off while states change, so ItemCheckStateChanged does not run
    ''' SetEnabled once per row. During an upgrade the selection itself is changed; otherwise the
    ''' check boxes are set and the selection is rebuilt from them.
    ''' </summary>
    Private Sub LwSelect(sType As TypeSelection)
        With ListViewLog
            .EventManager.AllEventsEnabled = False
            If m_UpgradeProcess Then
                Select Case sType
                    Case TypeSelection.None
                        .SelectedItems.Clear()

                    Case TypeSelection.All
                        ' The rows are gathered first and added to the selection in one AddRange
                        ' call.
                        Dim selectedItems As List(Of UltraListViewItem) = New List(Of UltraListViewItem)(.Items.Count)
                        For Each lwi As UltraListViewItem In .Items
                            selectedItems.Add(lwi)
                        Next lwi
                        .SelectedItems.AddRange(selectedItems.ToArray)

                    Case TypeSelection.Inverse
                        Dim selectedItems As List(Of UltraListViewItem) = New List(Of UltraListViewItem)(.Items.Count)
                        For Each lwi As UltraListViewItem In .Items
                            If Not lwi.IsSelected Then
                                selectedItems.Add(lwi)
                                .SelectedItems.Add(lwi)
                            End If
                        Next lwi
                End Select
            Else
                Select Case sType
                    Case TypeSelection.None
                        .SelectedItems.Clear()
                        For Each lwi As UltraListViewItem In .Items
                            lwi.CheckState = CheckState.Unchecked
                        Next lwi

                    Case TypeSelection.All
                        .SelectedItems.Clear()
                        For Each lwi As UltraListViewItem In .Items
                            lwi.CheckState = CheckState.Checked
                        Next lwi

                    Case TypeSelection.Inverse
                        .SelectedItems.Clear()
                        For Each lwi As UltraListViewItem In .Items
                            If lwi.CheckState = CheckState.Checked Then
                                lwi.CheckState = CheckState.Unchecked
                            Else
                                lwi.CheckState = CheckState.Checked
                            End If
                        Next lwi
                End Select
                ' After the check states change, the selection is rebuilt to equal the checked
                ' rows.
                For Each lwi As UltraListViewItem In .Items
                    If lwi.CheckState = CheckState.Checked Then
                        .SelectedItems.Add(lwi)
                    End If
                Next lwi
            End If

            .EventManager.AllEventsEnabled = True
        End With
    End Sub

    ''' <summary>
    ''' Draws the icon at its own size onto a new bitmap cleared to transparent; the caller owns the
    ''' returned bitmap.
    ''' </summary>
    Public Function FromIconToBitmap(icon As Icon) As Bitmap
        Dim bitmap As New Bitmap(icon.Width, icon.Height)
        Using g As Graphics = Graphics.FromImage(bitmap)
            g.Clear(Color.Transparent)
            g.DrawIcon(icon, New Rectangle(0, 0, icon.Width, icon.Height))
        End Using
        Return bitmap
    End Function

    ''' <summary>
    ''' Keeps the key of the first selected row as the file to open; the open entry is enabled for a
    ''' single selection in an upgraded list. An emptied selection leaves the previous key in place.
    ''' </summary>
    Private Sub ListViewLog_ItemSelectionChanged(sender As Object, e As ItemSelectionChangedEventArgs) Handles ListViewLog.ItemSelectionChanged
        If e.SelectedItems.Count > 0 Then
            TsOpenFile.Enabled = e.SelectedItems.Count = 1 And m_IsListUpgraded
            m_OpenFileName = e.SelectedItems(0).Key
        End If
    End Sub

    ''' <summary>
    ''' Keeps the selection equal to the checked rows and refreshes the checked count; LwSelect
    ''' turns this event off while it works.
    ''' </summary>
    Private Sub ListViewLog_ItemCheckStateChanged(sender As Object, e As ItemCheckStateChangedEventArgs) Handles ListViewLog.ItemCheckStateChanged
        If e.Item.CheckState = CheckState.Checked Then
            ListViewLog.SelectedItems.Add(e.Item)
        Else
            ListViewLog.SelectedItems.Remove(e.Item)
        End If
        SetEnabled()
    End Sub

#Region " MenuListView Click "
    ''' <summary>
    ''' Dispatches by menu item name, compared ignoring case.
    ''' </summary>
    Private Sub ContextMenuStrip_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ContextMenuStrip.ItemClicked
        Select Case e.ClickedItem.Name

            Case "TsSelectAll"
                LwSelect(TypeSelection.All)
            Case "TsSelectNone"
                LwSelect(TypeSelection.None)
            Case "TsSelectInverse"
                LwSelect(TypeSelection.Inverse)
            Case "TsOpenFile"
                OpenFileSelected()
        End Select
    End Sub
#End Region


#Region " MenuListView SelectByCheck "
    ''' <summary>
    ''' Switching check mode puts the list back into its not-upgraded style without removing rows,
    ''' then recomputes which count the status and upgrade button use.
    ''' </summary>
    Private Sub Ts_CheckedChanged(sender As Object, e As EventArgs) Handles BtnSelectByCheck.CheckedChanged
        m_SelectByCheck = BtnSelectByCheck.Checked

        m_IsListUpgraded = False
        SettingListView(m_IsListUpgraded, False)
        SetEnabled()
    End Sub

#End Region


#Region " MenuListView OpenFile "
    ''' <summary>
    ''' Reached from the context menu, whose entry needs exactly one selected row. It saves settings
    ''' and closes with Retry so the caller can open OpenFileName.
    ''' </summary>
    Private Sub OpenFileSelected()
        m_OpenFile = True
        m_OpenFileName = ListViewLog.SelectedItems(0).Key
        GetValues()
        SetRegValues()
        Me.DialogResult = DialogResult.Retry
        Me.Close()

    End Sub

#End Region

    ''' <summary>
    ''' Opens in Notepad the log Upgrade writes in the current target folder; nothing happens when
    ''' it is absent.
    ''' </summary>
    Private Sub OpenLogFile()
        Dim OpenFilePath As String = Path.Combine(m_PathCibleFiles, "UpgraderLog.txt")
        If File.Exists(OpenFilePath) Then
            System.Diagnostics.Process.Start("notepad.exe", """" & OpenFilePath & """")
        End If
    End Sub

#End Region


#Region "UI"

    ''' <summary>
    ''' Attaches a tooltip provider to the editor buttons of both path combos when the pointer
    ''' enters one.
    ''' </summary>
    Private Sub UI_MouseEnterElement(sender As Object, e As UIElementEventArgs) Handles CbSourcePath.MouseEnterElement, CbCiblePath.MouseEnterElement
        ' quand la souris entre sur un bouton de l'éditeur, afficher son info-bulle
        If TypeOf e.Element Is UltraWinEditors.EditorButtonUIElement Then
            e.Element.ToolTipItem = New InsEditorButtonToolTipProvider

        End If
    End Sub

    ''' <summary>
    ''' Removes the tooltip just when it is the provider set on entry, leaving any other tooltip
    ''' untouched.
    ''' </summary>
    Private Sub UI_MouseLeaveElement(sender As Object, e As UIElementEventArgs) Handles CbSourcePath.MouseLeaveElement, CbCiblePath.MouseLeaveElement
        ' quand la souris quitte le bouton de l'éditeur, retirer son info-bulle
        If TypeOf e.Element Is UltraWinEditors.EditorButtonUIElement AndAlso TypeOf e.Element.ToolTipItem Is InsEditorButtonToolTipProvider Then
            e.Element.ToolTipItem = Nothing

        End If
    End Sub

#End Region

End Class
