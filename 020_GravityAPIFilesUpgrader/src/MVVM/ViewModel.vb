' View model for a modeless Revit window that lists .rfa, .rvt and .rte files found under a source
' folder and hands the chosen ones to an upgrade service working against a target folder. It binds
' the folders, file-type filters and options to controls, and stores them per user in the
' registry. The constructor wires the window, the upgrade service and the file list, loads the
' saved settings, resets the progress area and builds the relay commands. Most commands pass their
' work to ApplyService or UpgradeService and report failure through Status. The flags
' UpgradeProcess, SelectCase, AsChanged and IsUpdated are read by the CanExecute predicates to
' enable buttons, and the PropertyChanged handler turns option edits into the AsChanged dirty flag
' once IsInitialized is set. Option Compare Text makes every = string comparison here
' case-insensitive, including the setter equality checks and the property-name Select Case.
Option Compare Text

#Region " Imports "

Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Windows.Data
Imports Gravity.WIN.Common.RegistreUtils
Imports Gravity.WIN.Common.FilesFolders
Imports Autodesk.Revit.UI

Imports Gravity.WIN.Common
Imports System.Windows

#End Region

Namespace MVVM

    ''' <summary>
    ''' Inherits ViewBase, which supplies NotifyPropertyChanged, the PropertyChanged event handled
    ''' at the end of this class, and the Error member read by CanClose.
    ''' </summary>
    Public Class ViewModel
        Inherits Gravity.WPF.Shared.ViewBase(Of ViewModel)

#Region " Events "

        ''' <summary>
        ''' Shadows hides any member of the same name inherited from ViewBase; the sender is its
        ''' only argument.
        ''' </summary>
        Public Shadows Event UpgradeFiles(ByVal sender As Object)

        ''' <summary>
        ''' Dirty flag for persisted settings. The folder setters and the PropertyChanged handler
        ''' set it; Apply and Canceled clear it on success, as does the end of the constructor. It
        ''' enables ApplyCommand and makes CloseCommand save before closing.
        ''' </summary>
        Public Property AsChanged As Boolean

        ''' <summary>
        ''' Set last in the constructor so the PropertyChanged handler ignores the notifications
        ''' raised while registry values are loaded.
        ''' </summary>
        Public Property IsInitialized As Boolean

        ''' <summary>
        ''' Must be False for the upgrade command to be enabled; a successful file search sets it
        ''' back to False.
        ''' </summary>
        Public Property IsUpdated As Boolean


#End Region

#Region " New "

        ''' <summary>
        ''' Order matters here. The window is stored before GetRegValues writes its size and before
        ''' Initialize touches its controls. DataFamilies exists before Initialize clears it.
        ''' AddInVersion is read before any registry access because it is part of every key path.
        ''' </summary>
        Public Sub New(ByVal Wnd As ModelessMvvmFilesUpgrader,
                       ByVal CommandData As ExternalCommandData)

            Me.WndFilesUpgrader = Wnd
            m_ObjUpgrade = New UpgradeService(CommandData)
            DataFamilies = New ObservableCollection(Of FamilyItem)()
            AddInVersion = FileFolderWinUtils.GetAddInVersion()
            GetRegValues()
            Initialize()

            InitRelayCommandTitleBar()
            InitRelayCommandFolder()
            InitRelayCommandSelection()
            InitRelayCommandStandards()

            ' These resets come after GetRegValues, whose FolderSource and FolderCible assignments
            ' set AsChanged directly through their setters; clearing it here keeps freshly loaded
            ' settings from counting as unsaved.
            Status = "Prêt..."
            OtherInfos = String.Empty
            Canceled = False
            AsChanged = False
            ' Only from here on does the PropertyChanged handler react, so later SelectCase
            ' changes reconfigure the list.
            IsInitialized = True

        End Sub

        ''' <summary>
        ''' Empties the found-file list, rebinds ItemsView, resets the progress bar to the range 0
        ''' to 100 with an empty message, and hides the progress area.
        ''' </summary>
        Public Sub Initialize()

            DataFamilies.Clear()
            ' GetDefaultView returns the view WPF keeps for this collection instance, so ItemsView
            ' and direct bindings to DataFamilies share the same current item.
            ItemsView = CollectionViewSource.GetDefaultView(DataFamilies)

            With WndFilesUpgrader
                ' The Maximum of 100 is only a starting value; UpdateProgressBar replaces it with
                ' the number of found files.
                .CtrlProgressBar.Value = 0
                .CtrlProgressBar.Minimum = 0
                .CtrlProgressBar.Maximum = 100

            End With
            MsgProgressBar = ""
            SetElements(Visibility.Collapsed)

        End Sub

        ''' <summary>
        ''' Shows or hides the progress bar and its two status elements together. When hidden, the
        ''' list gets the margin (5,0,5,5) with no top margin so it takes the freed space; when
        ''' shown, it gets a uniform margin of 5. Inside this method, Status is the Visibility
        ''' parameter, which hides the Status string property.
        ''' </summary>
        Public Sub SetElements(ByVal Status As Visibility)

            With WndFilesUpgrader
                .CtrlProgressBar.Visibility = Status
                .StatusFileUpgrade.Visibility = Status
                .StatusProgressBar.Visibility = Status
                If Status = Visibility.Collapsed Then
                    .LwList.Margin = New Thickness(5, 0, 5, 5)
                Else
                    .LwList.Margin = New Thickness(5)
                End If
            End With

            ' Application.DoEvents processes pending window messages so the new layout is painted
            ' even when the caller keeps the UI thread busy afterwards.
            Windows.Forms.Application.DoEvents()

        End Sub

        ''' <summary>
        ''' Sets the bar to Value and its Maximum to the current number of found files, then builds
        ''' the text from the control's own values. For example, Value 3 with 12 listed files gives
        ''' "3/12".
        ''' </summary>
        Public Sub UpdateProgressBar(ByVal Value As Integer)

            With WndFilesUpgrader
                .CtrlProgressBar.Value = Value
                .CtrlProgressBar.Maximum = DataFamilies.Count
                MsgProgressBar = $"{.CtrlProgressBar.Value}/{.CtrlProgressBar.Maximum}"
            End With

            ' Pumps messages so the new count is drawn between steps of a long run on the same
            ' thread.
            Windows.Forms.Application.DoEvents()

        End Sub

        ''' <summary>
        ''' Scrolls to, selects and enables or disables the list at IndexList. IndexList must be a
        ''' valid index into DataFamilies; otherwise the indexer throws before any control changes.
        ''' </summary>
        Public Sub UpdateListView(ByVal IndexList As Integer, ByVal IsEnabled As Boolean)

            With WndFilesUpgrader
                .LwList.ScrollIntoView(DataFamilies(IndexList))
                .LwList.SelectedIndex = IndexList
                .LwList.IsEnabled = IsEnabled
            End With

            Windows.Forms.Application.DoEvents()

        End Sub

#End Region

#Region " DataContext "

        ''' <summary>
        ''' The window this view model drives directly: its progress bar, its list and its size. The
        ''' constructor assigns it before anything reads it.
        ''' </summary>
        Public Property WndFilesUpgrader As ModelessMvvmFilesUpgrader
            Get
                Return m_WndFilesUpgrader
            End Get
            Set(value As ModelessMvvmFilesUpgrader)
                m_WndFilesUpgrader = value
                Call Me.NotifyPropertyChanged(NameOf(WndFilesUpgrader))
            End Set
        End Property
        Private m_WndFilesUpgrader As ModelessMvvmFilesUpgrader

        ''' <summary>
        ''' The equality test skips redundant notifications and, under Option Compare Text, ignores
        ''' letter case. The value is also part of every registry path used in this class.
        ''' </summary>
        Public Property AddInVersion As String
            Get
                Return m_AddInVersion
            End Get
            Set(ByVal value As String)
                If (value = m_AddInVersion) Then
                    Return
                End If
                m_AddInVersion = value
                Call NotifyPropertyChanged(NameOf(AddInVersion))
            End Set
        End Property
        Private m_AddInVersion As String

        Public Property StatusFile As String
            Get
                Return m_StatusFile
            End Get
            Set(ByVal value As String)
                m_StatusFile = value
                Call NotifyPropertyChanged(NameOf(StatusFile))
            End Set
        End Property
        Private m_StatusFile As String

        ''' <summary>
        ''' Progress text in the form current/maximum, written by UpdateProgressBar and cleared by
        ''' Initialize.
        ''' </summary>
        Public Property MsgProgressBar As String
            Get
                Return m_MsgProgressBar
            End Get
            Set(ByVal value As String)
                m_MsgProgressBar = value
                Call NotifyPropertyChanged(NameOf(MsgProgressBar))
            End Set
        End Property
        Private m_MsgProgressBar As String

        ''' <summary>
        ''' A change in letter case only, such as "C:\Revit" to "c:\revit", counts as no change
        ''' because of Option Compare Text, so neither the value nor AsChanged is updated.
        ''' </summary>
        Public Property FolderSource As String
            Get
                Return m_FolderSource
            End Get
            Set(ByVal value As String)
                If (value = m_FolderSource) Then
                    Return
                End If
                m_FolderSource = value
                ' Marks settings dirty even before IsInitialized is set, which is why the
                ' constructor clears AsChanged afterwards.
                AsChanged = True
                Call NotifyPropertyChanged(NameOf(FolderSource))
            End Set
        End Property
        Private m_FolderSource As String

        ''' <summary>
        ''' Same rules as FolderSource. This folder must also exist on disk for the upgrade command
        ''' to be enabled.
        ''' </summary>
        Public Property FolderCible As String
            Get
                Return m_FolderCible
            End Get
            Set(ByVal value As String)
                If (value = m_FolderCible) Then
                    Return
                End If
                m_FolderCible = value
                AsChanged = True
                Call NotifyPropertyChanged(NameOf(FolderCible))
            End Set
        End Property
        Private m_FolderCible As String

        ''' <summary>
        ''' Passed to GetRevitFiles to search below FolderSource. Like the other Boolean options, it
        ''' notifies on every set, even with an unchanged value, so the handler still marks
        ''' AsChanged once the view model is initialized.
        ''' </summary>
        Public Property IncludeSubFolder As Boolean
            Get
                Return m_IncludeSubFolder
            End Get
            Set(value As Boolean)
                m_IncludeSubFolder = value
                Call NotifyPropertyChanged(NameOf(IncludeSubFolder))
            End Set
        End Property
        Private m_IncludeSubFolder As Boolean

        ''' <summary>
        ''' When False, FindFiles drops every file whose counterpart already exists under
        ''' FolderCible.
        ''' </summary>
        Public Property OverrideFile As Boolean
            Get
                Return m_OverrideFile
            End Get
            Set(value As Boolean)
                m_OverrideFile = value
                Call NotifyPropertyChanged(NameOf(OverrideFile))
            End Set
        End Property
        Private m_OverrideFile As Boolean

        Public Property NotBackupFile As Boolean
            Get
                Return m_NotBackupFile
            End Get
            Set(value As Boolean)
                m_NotBackupFile = value
                Call NotifyPropertyChanged(NameOf(NotBackupFile))
            End Set
        End Property
        Private m_NotBackupFile As Boolean

        ''' <summary>
        ''' TypeRFA, TypeRVT and TypeRTE choose which extensions FindFiles collects. They are stored
        ''' under the keys IncludeRfaFile, IncludeRvtFile and IncludeRteFile.
        ''' </summary>
        Public Property TypeRFA As Boolean
            Get
                Return m_TypeRFA
            End Get
            Set(value As Boolean)
                m_TypeRFA = value
                Call NotifyPropertyChanged(NameOf(TypeRFA))
            End Set
        End Property
        Private m_TypeRFA As Boolean

        Public Property TypeRVT As Boolean
            Get
                Return m_TypeRVT
            End Get
            Set(value As Boolean)
                m_TypeRVT = value
                Call NotifyPropertyChanged(NameOf(TypeRVT))
            End Set
        End Property
        Private m_TypeRVT As Boolean

        Public Property TypeRTE As Boolean
            Get
                Return m_TypeRTE
            End Get
            Set(value As Boolean)
                m_TypeRTE = value
                Call NotifyPropertyChanged(NameOf(TypeRTE))
            End Set
        End Property
        Private m_TypeRTE As Boolean

        ''' <summary>
        ''' True lets the user pick files in an Extended-selection list and enables the selection
        ''' commands. False switches the list to Single selection and targets every found file. The
        ''' switch itself happens in the PropertyChanged handler.
        ''' </summary>
        Public Property SelectCase As Boolean
            Get
                Return m_selectCase
            End Get
            Set(value As Boolean)
                m_selectCase = value
                Call NotifyPropertyChanged(NameOf(SelectCase))
            End Set
        End Property
        Private m_selectCase As Boolean

        ''' <summary>
        ''' Reset to False at construction and at the start of each upgrade run.
        ''' </summary>
        Public Property Canceled As Boolean
            Get
                Return m_Canceled
            End Get
            Set(value As Boolean)
                m_Canceled = value
                Call NotifyPropertyChanged(NameOf(Canceled))
            End Set
        End Property
        Private m_Canceled As Boolean

        ''' <summary>
        ''' True only while the upgrade command's action runs; the Finally there resets it, and
        ''' meanwhile the folder browse, search and Cancel commands are disabled.
        ''' </summary>
        Public Property UpgradeProcess As Boolean
            Get
                Return m_UpgradeProcess
            End Get
            Set(value As Boolean)
                m_UpgradeProcess = value
                Call NotifyPropertyChanged(NameOf(UpgradeProcess))
            End Set
        End Property
        Private m_UpgradeProcess As Boolean

        '''<summary>
        '''Familly Parameters backup/cleraning options
        ''' </summary>
        Public Property PurgeSchema As Boolean
            Get
                Return m_PurgeSchema
            End Get
            Set(value As Boolean)
                m_PurgeSchema = value
                Call NotifyPropertyChanged(NameOf(PurgeSchema))
            End Set
        End Property
        Private m_PurgeSchema As Boolean

        Public Property MsgDeletionList As Boolean
            Get
                Return m_MsgDeletionList
            End Get
            Set(value As Boolean)
                m_MsgDeletionList = value
                Call NotifyPropertyChanged(NameOf(MsgDeletionList))
            End Set
        End Property
        Private m_MsgDeletionList As Boolean

        ''' <summary>
        ''' The single status line. It is set to "Prêt..." at construction and then overwritten by
        ''' counts, progress text or "Error..." messages from the commands.
        ''' </summary>
        Public Property Status As String
            Get
                Return m_Status
            End Get
            Set(value As String)
                m_Status = value
                Call NotifyPropertyChanged(NameOf(Status))
            End Set
        End Property
        Private m_Status As String

        Public Property OtherInfos As String
            Get
                Return m_OtherInfos
            End Get
            Set(value As String)
                m_OtherInfos = value
                Call NotifyPropertyChanged(NameOf(OtherInfos))
            End Set
        End Property
        Private m_OtherInfos As String

        ''' <summary>
        ''' We create an ICollectionView around the Data collection of Elements
        ''' </summary>
        Public Property ItemsView As ICollectionView

        ''' <summary>
        ''' The found files shown in the list. If the instance is replaced, ItemsView stays on the
        ''' old collection until Initialize runs again.
        ''' </summary>
        Public Property DataFamilies As ObservableCollection(Of FamilyItem)
            Get
                Return m_DataFamilies
            End Get
            Set(value As ObservableCollection(Of FamilyItem))
                m_DataFamilies = value
                Call NotifyPropertyChanged(NameOf(DataFamilies))
            End Set
        End Property
        Private m_DataFamilies As ObservableCollection(Of FamilyItem)


        ''' <summary>
        ''' Familly Selected in DataGrid
        ''' </summary>
        Public Property DataFamiliesSelected As ObservableCollection(Of FamilyItem)
            Get
                Return m_DataFamiliesSelected
            End Get
            Set(value As ObservableCollection(Of FamilyItem))
                m_DataFamiliesSelected = value
                Call NotifyPropertyChanged(NameOf(DataFamiliesSelected))
            End Set
        End Property
        ''' <summary>
        ''' Holds either a copy of the list's selection taken by the upgrade command, or, after
        ''' SelectCase is turned off, the very DataFamilies instance rather than a copy.
        ''' </summary>
        Private m_DataFamiliesSelected As ObservableCollection(Of FamilyItem)

        Public Property LwSelectedItems As FamilyItem
            Get
                Return m_LwSelectedItems
            End Get
            Set(value As FamilyItem)
                m_LwSelectedItems = value
                Call NotifyPropertyChanged(NameOf(LwSelectedItems))
            End Set
        End Property
        Private m_LwSelectedItems As FamilyItem

        ''' <summary>
        ''' Upgrade engine built from the Revit command data. Its UpgradeFiles result above zero is
        ''' reported as an error.
        ''' </summary>
        Private m_ObjUpgrade As UpgradeService

        ''' <summary>
        ''' Reads each setting from the current-user root under a path made of AddInVersion and the
        ''' FILEUPGRADER section. The folder reads are given the My Documents path, and each option
        ''' read is given a fixed Boolean. Key names here must match SetRegValues exactly, and
        ''' several differ from the property names: PathSourceFiles, PathCibleFiles, IncludeRfaFile,
        ''' IncludeRvtFile, IncludeRteFile and PurgeSchemas.
        ''' </summary>
        Private Sub GetRegValues()

            Dim Path As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            FolderSource = CsRegistre.GetRegSZ(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", "PathSourceFiles", Path, False)
            FolderCible = CsRegistre.GetRegSZ(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", "PathCibleFiles", Path, False)
            IncludeSubFolder = CsRegistre.GetRegBool(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", NameOf(IncludeSubFolder), True)
            OverrideFile = CsRegistre.GetRegBool(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", NameOf(OverrideFile), True)
            NotBackupFile = CsRegistre.GetRegBool(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", NameOf(NotBackupFile), False)
            TypeRFA = CsRegistre.GetRegBool(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", "IncludeRfaFile", True)
            TypeRVT = CsRegistre.GetRegBool(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", "IncludeRvtFile", True)
            TypeRTE = CsRegistre.GetRegBool(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", "IncludeRteFile", False)
            PurgeSchema = CsRegistre.GetRegBool(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", "PurgeSchemas", True)
            MsgDeletionList = CsRegistre.GetRegBool(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", NameOf(MsgDeletionList), False)

            ' NameOf(WndFilesUpgrader.Height) yields just "Height", the same key that SetRegValues
            ' and CloseCommand write with a literal. The values 700 and 800 are passed with the
            ' height and width reads.
            WndFilesUpgrader.Height = CsRegistre.GetRegDouble(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", NameOf(WndFilesUpgrader.Height), 700, False)
            WndFilesUpgrader.Width = CsRegistre.GetRegDouble(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", NameOf(WndFilesUpgrader.Width), 800, False)

        End Sub

        ''' <summary>
        ''' Writes every setting back under the same keys GetRegValues reads. The size comes from
        ''' ActualHeight and ActualWidth, the rendered size, not from the Height and Width
        ''' properties.
        ''' </summary>
        Public Sub SetRegValues()

            CsRegistre.SetRegSZ(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", "PathSourceFiles", FolderSource, False)
            CsRegistre.SetRegSZ(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", "PathCibleFiles", FolderCible, False)
            CsRegistre.SetRegBool(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", NameOf(IncludeSubFolder), IncludeSubFolder, False)
            CsRegistre.SetRegBool(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", NameOf(OverrideFile), OverrideFile, False)
            CsRegistre.SetRegBool(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", NameOf(NotBackupFile), NotBackupFile, False)
            CsRegistre.SetRegBool(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", "IncludeRfaFile", TypeRFA, False)
            CsRegistre.SetRegBool(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", "IncludeRvtFile", TypeRVT, False)
            CsRegistre.SetRegBool(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", "IncludeRteFile", TypeRTE, False)
            CsRegistre.SetRegBool(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", "PurgeSchemas", PurgeSchema, False)
            CsRegistre.SetRegBool(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", NameOf(MsgDeletionList), MsgDeletionList, False)
            CsRegistre.SetRegDouble(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", "Height", WndFilesUpgrader.ActualHeight, False)
            CsRegistre.SetRegDouble(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", "Width", WndFilesUpgrader.ActualWidth, False)

        End Sub

        ''' <summary>
        ''' Find Path
        ''' </summary>
        ''' <param name="Canceled"></param>
        ''' <param name="InputPath"></param>
        ''' <returns></returns>
        Public Shared Function FindPath(ByRef Canceled As Boolean, Optional ByVal InputPath As String = "C:\") As String

            ' An empty or missing start folder falls back to C:\. Or evaluates both sides, and
            ' Directory.Exists returns False for an empty string.
            If InputPath = String.Empty Or System.IO.Directory.Exists(InputPath) = False Then
                InputPath = "C:\"
            End If
            Dim ResultPath As String = InputPath
            Dim FolderPicker As New FolderPicker With {
                .Title = "Sélectionner un dossier contenant des Familles Revit...",
                        .ForceFileSystem = False,
                        .InputPath = InputPath
                    }

            Dim Result As Boolean = FolderPicker.ShowDialog(Nothing, False)
            If Result = True Then
                ResultPath = FolderPicker.ResultPath
            End If
            ' Canceled is the ByRef output. On cancel, the returned path is the start folder after
            ' the fallback: for example, a missing "D:\Gone" returns "C:\" with Canceled True.
            Canceled = Not Result
            Return ResultPath

        End Function

        ''' <summary>
        ''' Collects .rfa, .rvt and .rte files from FolderSource, in that order, for each enabled
        ''' type, recursing when IncludeSubFolder is set. With OverrideFile, the whole list is
        ''' returned. Otherwise each path is mapped into the target tree by replacing FolderSource
        ''' with FolderCible, and only files without an existing counterpart are kept.
        ''' </summary>
        Private Function FindFiles() As List(Of String)

            Dim RevitFiles As New List(Of String)
            Dim FilesToUpgrade As New List(Of String)

            If TypeRFA Then
                RevitFiles.AddRange(FileFolderWinUtils.GetRevitFiles(FolderSource, "*.rfa", IncludeSubFolder))
            End If
            If TypeRVT Then
                RevitFiles.AddRange(FileFolderWinUtils.GetRevitFiles(FolderSource, "*.rvt", IncludeSubFolder))
            End If
            If TypeRTE Then
                RevitFiles.AddRange(FileFolderWinUtils.GetRevitFiles(FolderSource, "*.rte", IncludeSubFolder))
            End If

            If Me.OverrideFile Then
                FilesToUpgrade = RevitFiles
            Else
                If RevitFiles.Count > 0 Then

                    For Each Item As String In RevitFiles
                        ' Example: with source C:\In and target D:\Out, the file C:\In\Sub\a.rfa
                        ' maps to D:\Out\Sub\a.rfa and is skipped if that file exists.
                        ' String.Replace is ordinal and case-sensitive, unlike the = comparisons
                        ' under Option Compare Text, so the path must contain FolderSource with
                        ' the same casing.
                        If IO.File.Exists(Item.Replace(Me.FolderSource, Me.FolderCible)) = False Then
                            FilesToUpgrade.Add(Item)
                        End If
                    Next

                End If
            End If

            Return FilesToUpgrade

        End Function

        ''' <summary>
        ''' Builds one list entry for FileName. A locked file gets the Smile_N_32x32 resource as
        ''' thumbnail, the Upload resource as image and an in-use status, without being opened.
        ''' Otherwise the file is read as structured storage and its preview becomes the thumbnail.
        ''' The item is added in every case, so when the storage does not initialize, the entry goes
        ''' in with no fields set.
        ''' </summary>
        Private Sub AddFindFileItem(FileName As String, ByVal Status As String)

            Dim Item As New FamilyItem
            ' Checked first so a file held exclusively by another process is never opened to read
            ' its preview.
            If FileInUse(FileName) Then
                Item.Thumbnail = Gravity.API.FilesUpgrader.ImageExtention.ImageExtention.ToImageSource(My.Resources.Smile_N_32x32)
                Item.Img = Gravity.API.FilesUpgrader.ImageExtention.ImageExtention.ToImageSource(My.Resources.Upload)
                Item.FileName = FileName
                Item.Status = "*** (En cours d'utilisation) ***"
            Else
                ' IsInitialized reports whether the file could be read as structured storage; only
                ' then are BasicInfo and the preview image read.
                Dim SsStorage As New StructuredStorage.Storage(FileName)
                If SsStorage.IsInitialized = True Then
                    Dim Basicinfos = SsStorage.BasicInfo.ToString()
                    Item.Thumbnail = Gravity.API.FilesUpgrader.ImageExtention.ImageExtention.ToImageSource(SsStorage.ThumbnailImage.GetPreviewAsImage())
                    Item.Img = Gravity.API.FilesUpgrader.ImageExtention.ImageExtention.ToImageSource(My.Resources.Smile_N_32x32)
                    Item.FileName = FileName
                    Item.Status = "..."
                End If
            End If

            DataFamilies.Add(Item)

        End Sub

        ''' <summary>
        ''' Check if File is in use
        ''' </summary>
        ''' <param name="sFile"></param>
        ''' <returns></returns>
        Public Function FileInUse(sFile As String) As Boolean

            ' Tries to open the file for reading with FileShare.None. Any exception, such as a
            ' sharing violation or denied access, counts as in use, while a file that does not
            ' exist returns False. Using closes the stream at once, so the check holds no lock
            ' afterwards.
            Dim Result As Boolean = False

            If System.IO.File.Exists(sFile) Then
                Try
                    Using stream As New IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
                    End Using
                Catch
                    Result = True
                End Try
            End If

            Return Result
        End Function

#End Region

#Region " Commandes Buttons Bar "

        ''' <summary>
        ''' Each RelayCommand pairs an action with its CanExecute method. The actions here, like
        ''' most in the other Init methods, delegate to ApplyService and set Status to "Error..."
        ''' when it returns False. Any exception is discarded, which leaves Status unchanged.
        ''' </summary>
        Private Sub InitRelayCommandTitleBar()

            Me.m_SetPreferencesCmd = New RelayCommand(
                Sub(Parameter As Object)
                    Try
                        If Not ApplyService.SetPreferences(Me) Then
                            Status = "Error..."
                        End If
                    Catch ex As Exception
                    End Try
                End Sub,
                AddressOf CanSetPreferences)

            Me.m_CloseWindowCmd = New RelayCommand(
                Sub(Parameter As Object)
                    Try
                        If Not ApplyService.CloseWindow(Me) Then
                            Status = "Error..."
                        End If
                    Catch ex As Exception
                    End Try
                End Sub,
                AddressOf CanCloseWindow)

        End Sub

        ''' <summary>
        ''' Each command has a Msg string property beside it that notifies on change. The command
        ''' fields are filled once by the Init methods and exposed through read-only properties.
        ''' </summary>
        Private m_MsgSetPreferences As String = String.Empty
        Private m_SetPreferencesCmd As System.Windows.Input.ICommand = Nothing

        Public Property MsgSetPreferences As String
            Get
                Return m_MsgSetPreferences
            End Get
            Set(ByVal value As String)
                m_MsgSetPreferences = value
                Call NotifyPropertyChanged(NameOf(MsgSetPreferences))
            End Set
        End Property

        Public ReadOnly Property SetPreferencesCmd As System.Windows.Input.ICommand
            Get
                Return Me.m_SetPreferencesCmd
            End Get
        End Property

        ''' <summary>
        ''' Returns True in every state, so preferences stay available even during an upgrade run.
        ''' </summary>
        Public Overloads Function CanSetPreferences(ByVal Parameter As Object) As Boolean
            Return True
        End Function

        Private m_MsgCloseWindow As String = String.Empty
        Private m_CloseWindowCmd As System.Windows.Input.ICommand = Nothing

        Public Property MsgCloseWindow As String
            Get
                Return m_MsgCloseWindow
            End Get
            Set(ByVal value As String)
                m_MsgCloseWindow = value
                Call NotifyPropertyChanged(NameOf(MsgCloseWindow))
            End Set
        End Property

        ''' <summary>
        ''' Exposed as CloseWindow, without the Cmd suffix of its field, so bindings must use this
        ''' name.
        ''' </summary>
        Public ReadOnly Property CloseWindow As System.Windows.Input.ICommand
            Get
                Return Me.m_CloseWindowCmd
            End Get
        End Property

        Public Overloads Function CanCloseWindow(ByVal Parameter As Object) As Boolean
            Return True
        End Function


#End Region

#Region " Commandes Folder "

        ''' <summary>
        ''' Browsing for a source or target folder is blocked while UpgradeProcess is True; opening
        ''' either folder and creating the target stay enabled. Creating the target sets its own
        ''' failure text instead of "Error...".
        ''' </summary>
        Private Sub InitRelayCommandFolder()

            Me.m_FindFolderSourceCmd = New RelayCommand(
                Sub(Parameter As Object)
                    Try
                        If Not ApplyService.FindFolderSource(Me) Then
                            Status = "Error..."
                        End If
                    Catch ex As Exception
                    End Try
                End Sub,
                AddressOf CanFindFolderSource)

            Me.m_OpenFolderSourceCmd = New RelayCommand(
                Sub(Parameter As Object)
                    Try
                        If Not ApplyService.OpenFolderSource(Me) Then
                            Status = "Error..."
                        End If
                    Catch ex As Exception
                    End Try
                End Sub,
                AddressOf CanOpenFolderSource)

            Me.m_FindFolderCibleCmd = New RelayCommand(
                Sub(Parameter As Object)
                    Try
                        If Not ApplyService.FindFolderCible(Me) Then
                            Status = "Error..."
                        End If
                    Catch ex As Exception
                    End Try
                End Sub,
                AddressOf CanFindFolderCible)

            Me.m_OpenFolderCibleCmd = New RelayCommand(
                Sub(Parameter As Object)
                    Try
                        If Not ApplyService.OpenFolderCible(Me) Then
                            Status = "Error..."
                        End If
                    Catch ex As Exception
                    End Try
                End Sub,
                AddressOf CanOpenFolderCible)

            Me.m_CreateFolderCibleCmd = New RelayCommand(
                Sub(Parameter As Object)
                    Try
                        If Not ApplyService.CreateFolderCible(Me) Then
                            Status = "Erreur lors de la création du dossier cible..."
                        End If
                    Catch ex As Exception
                    End Try
                End Sub,
                AddressOf CanCreateFolderCible)

        End Sub

        Private m_MsgFindFolderSource As String = String.Empty
        Private m_FindFolderSourceCmd As System.Windows.Input.ICommand = Nothing

        Public Property MsgFindFolderSource As String
            Get
                Return m_MsgFindFolderSource
            End Get
            Set(ByVal value As String)
                m_MsgFindFolderSource = value
                Call NotifyPropertyChanged(NameOf(MsgFindFolderSource))
            End Set
        End Property

        Public ReadOnly Property FindFolderSourceCmd As System.Windows.Input.ICommand
            Get
                Return Me.m_FindFolderSourceCmd
            End Get
        End Property

        Public Overloads Function CanFindFolderSource(ByVal Parameter As Object) As Boolean
            Return Not Me.UpgradeProcess
        End Function

        Private m_MsgOpenFolderSource As String = String.Empty
        Private m_OpenFolderSourceCmd As System.Windows.Input.ICommand = Nothing

        Public Property MsgOpenFolderSource As String
            Get
                Return m_MsgOpenFolderSource
            End Get
            Set(ByVal value As String)
                m_MsgOpenFolderSource = value
                Call NotifyPropertyChanged(NameOf(MsgOpenFolderSource))
            End Set
        End Property

        Public ReadOnly Property OpenFolderSourceCmd As System.Windows.Input.ICommand
            Get
                Return Me.m_OpenFolderSourceCmd
            End Get
        End Property

        Public Overloads Function CanOpenFolderSource(ByVal Parameter As Object) As Boolean
            Return True
        End Function

        Private m_MsgFindFolderCible As String = String.Empty
        Private m_FindFolderCibleCmd As System.Windows.Input.ICommand = Nothing

        Public Property MsgFindFolderCible As String
            Get
                Return m_MsgFindFolderCible
            End Get
            Set(ByVal value As String)
                m_MsgFindFolderCible = value
                Call NotifyPropertyChanged(NameOf(MsgFindFolderCible))
            End Set
        End Property

        Public ReadOnly Property FindFolderCibleCmd As System.Windows.Input.ICommand
            Get
                Return Me.m_FindFolderCibleCmd
            End Get
        End Property

        Public Overloads Function CanFindFolderCible(ByVal Parameter As Object) As Boolean
            Return Not Me.UpgradeProcess
        End Function

        Private m_MsgOpenFolderCible As String = String.Empty
        Private m_OpenFolderCibleCmd As System.Windows.Input.ICommand = Nothing

        Public Property MsgOpenFolderCible As String
            Get
                Return m_MsgOpenFolderCible
            End Get
            Set(ByVal value As String)
                m_MsgOpenFolderCible = value
                Call NotifyPropertyChanged(NameOf(MsgOpenFolderCible))
            End Set
        End Property

        Public ReadOnly Property OpenFolderCibleCmd As System.Windows.Input.ICommand
            Get
                Return Me.m_OpenFolderCibleCmd
            End Get
        End Property

        Public Overloads Function CanOpenFolderCible(ByVal Parameter As Object) As Boolean
            Return True
        End Function

        Private m_MsgCreateFolderCible As String = String.Empty
        Private m_CreateFolderCibleCmd As System.Windows.Input.ICommand = Nothing

        Public Property MsgCreateFolderCible As String
            Get
                Return m_MsgCreateFolderCible
            End Get
            Set(ByVal value As String)
                m_MsgCreateFolderCible = value
                Call NotifyPropertyChanged(NameOf(MsgCreateFolderCible))
            End Set
        End Property

        Public ReadOnly Property CreateFolderCibleCmd As System.Windows.Input.ICommand
            Get
                Return Me.m_CreateFolderCibleCmd
            End Get
        End Property

        Public Overloads Function CanCreateFolderCible(ByVal Parameter As Object) As Boolean
            Return True
        End Function

#End Region

#Region " Commandes Selection "

        ''' <summary>
        ''' Selection, search and upgrade commands. SelectNone, SelectAll and SelectInverse are
        ''' enabled only in SelectCase mode with at least one found file.
        ''' </summary>
        Private Sub InitRelayCommandSelection()

            Me.m_SelectNoneCmd = New RelayCommand(
                Sub(Parameter As Object)
                    Try
                        If Not ApplyService.SelectNone(Me) Then
                            Status = "Error..."
                        End If
                    Catch ex As Exception
                    End Try
                End Sub,
                AddressOf CanSelectNoneCmd)

            Me.m_SelectAllCmd = New RelayCommand(
                Sub(Parameter As Object)
                    Try
                        If Not ApplyService.SelectAll(Me) Then
                            Status = "Error..."
                        End If
                    Catch ex As Exception
                    End Try
                End Sub,
                AddressOf CanSelectAllCmd)

            Me.m_SelectInverseCmd = New RelayCommand(
                Sub(Parameter As Object)
                    Try
                        If Not ApplyService.SelectInverse(Me) Then
                            Status = "Error..."
                        End If
                    Catch ex As Exception
                    End Try
                End Sub,
                AddressOf CanSelectInverseCmd)

            Me.m_UpgradeFilesCmd = New RelayCommand(
                Sub(Parameter As Object)
                    Try
                        ' The parameter is cast to the window type, and an object of any other
                        ' type makes the cast throw and ends the run in the Catch. The selection
                        ' itself is read from WndFilesUpgrader.
                        Dim Wnd As ModelessMvvmFilesUpgrader = CType(Parameter, ModelessMvvmFilesUpgrader)
                        ' A copy of the list's selected items is taken before the run, so later
                        ' clicks in the list do not change what is passed on. This replaces any
                        ' DataFamiliesSelected set by the SelectCase handler.
                        DataFamiliesSelected = New ObservableCollection(Of FamilyItem)(WndFilesUpgrader.LwList.SelectedItems.Cast(Of FamilyItem)().ToList())
                        Canceled = False
                        ' Raising UpgradeProcess disables browsing, searching and Cancel until the
                        ' Finally below lowers it, whatever happens in between.
                        UpgradeProcess = True
                        Status = "Mise à jour en cours..."
                        ' UpgradeFiles runs synchronously on this thread and receives the view
                        ' model itself; a result above zero is shown as an error.
                        If m_ObjUpgrade.UpgradeFiles(Me) > 0 Then
                            Status = "Error..."
                        End If
                    Catch ex As Exception
                        Status = "Error..."
                    Finally
                        UpgradeProcess = False
                    End Try
                End Sub,
                AddressOf CanUpgradeFilesCmd)

            Me.m_FindFilesCmd = New RelayCommand(
                Sub(Parameter As Object)
                    Try
                        ' A successful search clears IsUpdated, which CanUpgradeFilesCmd requires
                        ' to be False.
                        If Not ApplyService.FindFiles(Me) Then
                            Status = "Error..."
                        Else
                            IsUpdated = False
                        End If
                    Catch ex As Exception
                    End Try
                End Sub,
                AddressOf CanFindFilesCmd)

            ' Recomputes the status line from the window passed as parameter. For example, 12
            ' found files with 3 selected gives "12 fichier(s) trouvé(s), 3 sélectionné(s)".
            Me.m_SelectionChangedCmd = New RelayCommand(
                Sub(Parameter As Object)
                    Try
                        Dim Wnd As ModelessMvvmFilesUpgrader = CType(Parameter, ModelessMvvmFilesUpgrader)
                        If Wnd.LwList.SelectedItems.Count = 0 Then
                            Status = $"{DataFamilies.Count} fichier(s) trouvé(s), Aucun sélectionné(s)"
                        Else
                            Status = $"{DataFamilies.Count} fichier(s) trouvé(s), {Wnd.LwList.SelectedItems.Count} sélectionné(s)"
                        End If
                    Catch ex As Exception
                    End Try
                End Sub,
                AddressOf CanSelectionChanged)

        End Sub

        Private m_MsgSelectNoneCmd As String = String.Empty
        Private m_SelectNoneCmd As System.Windows.Input.ICommand = Nothing

        Public Property MsgSelectNoneCmd As String
            Get
                Return m_MsgSelectNoneCmd
            End Get
            Set(ByVal value As String)
                m_MsgSelectNoneCmd = value
                Call NotifyPropertyChanged(NameOf(MsgSelectNoneCmd))
            End Set
        End Property

        Public ReadOnly Property SelectNoneCmd As System.Windows.Input.ICommand
            Get
                Return Me.m_SelectNoneCmd
            End Get
        End Property

        ''' <summary>
        ''' And on Booleans evaluates both operands. The same test guards SelectAll, SelectInverse
        ''' and SelectionChanged.
        ''' </summary>
        Public Overloads Function CanSelectNoneCmd(ByVal Parameter As Object) As Boolean
            Return Me.SelectCase And Me.DataFamilies.Count > 0
        End Function

        Private m_MsgSelectAllCmd As String = String.Empty
        Private m_SelectAllCmd As System.Windows.Input.ICommand = Nothing

        Public Property MsgSelectAllCmd As String
            Get
                Return m_MsgSelectAllCmd
            End Get
            Set(ByVal value As String)
                m_MsgSelectAllCmd = value
                Call NotifyPropertyChanged(NameOf(MsgSelectAllCmd))
            End Set
        End Property

        Public ReadOnly Property SelectAllCmd As System.Windows.Input.ICommand
            Get
                Return Me.m_SelectAllCmd
            End Get
        End Property

        Public Overloads Function CanSelectAllCmd(ByVal Parameter As Object) As Boolean
            Return Me.SelectCase And Me.DataFamilies.Count > 0
        End Function

        Private m_MsgSelectInverseCmd As String = String.Empty
        Private m_SelectInverseCmd As System.Windows.Input.ICommand = Nothing

        Public Property MsgSelectInverseCmd As String
            Get
                Return m_MsgSelectInverseCmd
            End Get
            Set(ByVal value As String)
                m_MsgSelectInverseCmd = value
                Call NotifyPropertyChanged(NameOf(MsgSelectInverseCmd))
            End Set
        End Property

        Public ReadOnly Property SelectInverseCmd As System.Windows.Input.ICommand
            Get
                Return Me.m_SelectInverseCmd
            End Get
        End Property

        Public Overloads Function CanSelectInverseCmd(ByVal Parameter As Object) As Boolean
            Return Me.SelectCase And Me.DataFamilies.Count > 0
        End Function


        Private m_MsgUpgradeFilesCmd As String = String.Empty
        Private m_UpgradeFilesCmd As System.Windows.Input.ICommand = Nothing

        Public Property MsgUpgradeFilesCmd As String
            Get
                Return m_MsgUpgradeFilesCmd
            End Get
            Set(ByVal value As String)
                m_MsgUpgradeFilesCmd = value
                Call NotifyPropertyChanged(NameOf(MsgUpgradeFilesCmd))
            End Set
        End Property

        Public ReadOnly Property UpgradeFilesCmd As System.Windows.Input.ICommand
            Get
                Return m_UpgradeFilesCmd
            End Get
        End Property

        ''' <summary>
        ''' Enabled only when there is something to upgrade (at least one selected item in
        ''' SelectCase mode, otherwise at least one found file), FolderCible exists on disk, and
        ''' IsUpdated is False. For example, SelectCase mode with nothing selected gives False
        ''' whatever the folder. And does not short-circuit, so the disk check runs on each
        ''' CanExecute query.
        ''' </summary>
        Public Overloads Function CanUpgradeFilesCmd(ByVal Parameter As Object) As Boolean
            Dim Result As Boolean = False
            If Me.SelectCase Then
                Result = Me.WndFilesUpgrader.LwList.SelectedItems.Count > 0 And IO.Directory.Exists(FolderCible) And Me.IsUpdated = False
            Else
                Result = DataFamilies.Count > 0 And IO.Directory.Exists(FolderCible) And Me.IsUpdated = False
            End If
            Return Result
        End Function

        Private m_MsgFindFilesCmd As String = String.Empty
        Private m_FindFilesCmd As System.Windows.Input.ICommand = Nothing

        Public Property MsgFindFilesCmd As String
            Get
                Return m_MsgFindFilesCmd
            End Get
            Set(ByVal value As String)
                m_MsgFindFilesCmd = value
                Call NotifyPropertyChanged(NameOf(MsgFindFilesCmd))
            End Set
        End Property

        Public ReadOnly Property FindFilesCmd As System.Windows.Input.ICommand
            Get
                Return Me.m_FindFilesCmd
            End Get
        End Property

        ''' <summary>
        ''' Needs an existing source folder and no upgrade in progress.
        ''' </summary>
        Public Overloads Function CanFindFilesCmd(ByVal Parameter As Object) As Boolean
            Return IO.Directory.Exists(FolderSource) And Not UpgradeProcess
        End Function


#End Region

#Region " Commandes Standards "

        ''' <summary>
        ''' Apply, Canceled, Close and Cancel. Apply and Canceled clear AsChanged only when
        ''' ApplyService succeeds; otherwise Status becomes "...".
        ''' </summary>
        Private Sub InitRelayCommandStandards()

            Me.m_ApplyCmd = New RelayCommand(
                Sub(Parameter As Object)
                    Try
                        If ApplyService.SaveToRegistre(Me) Then
                            AsChanged = False
                        Else
                            Status = "..."
                        End If
                    Catch ex As Exception
                    End Try
                End Sub,
                AddressOf CanApply)

            Me.m_CanceledCmd = New RelayCommand(
                Sub(Parameter As Object)
                    Try
                        If ApplyService.Canceled(Me) Then
                            AsChanged = False
                        Else
                            Status = "..."
                        End If
                    Catch ex As Exception
                    End Try
                End Sub,
                AddressOf CanCanceled)

            Me.m_CloseCmd = New RelayCommand(
                Sub(Parameter As Object)
                    Try
                        ' The close goes on whether the save returns True or False. An exception
                        ' from the save skips the close, because the Catch discards it.
                        If AsChanged Then
                            ApplyService.SaveToRegistre(Me)
                        End If
                        ' The parameter must be a Window; CanClose keeps the command disabled when
                        ' it is Nothing.
                        Dim Wnd As Window = CType(Parameter, Window)
                        ' The size is stored only in the Normal state, so a maximized or minimized
                        ' size does not replace the stored one. These are the same Height and
                        ' Width keys that SetRegValues writes.
                        If Wnd.WindowState = WindowState.Normal Then
                            CsRegistre.SetRegDouble(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", "Height", WndFilesUpgrader.ActualHeight, False)
                            CsRegistre.SetRegDouble(RegRootKey.CurrentUserKey, AddInVersion, "FILEUPGRADER", "Width", WndFilesUpgrader.ActualWidth, False)
                        End If
                        ' When a WPF Application object exists, the window closed is the single
                        ' one whose DataContext is this instance. Single throws if none or several
                        ' match, and the exception is discarded, so nothing closes. Without an
                        ' Application object, the window passed as parameter is closed.
                        If System.Windows.Application.Current IsNot Nothing Then
                            System.Windows.Application.Current.Windows.Cast(Of Window)().Single(Function(w As Window) w.DataContext Is Me).Close()
                        Else
                            Wnd.Close()
                        End If
                    Catch ex As Exception
                    End Try
                End Sub,
                AddressOf CanClose)

            Me.m_CancelCmd = New RelayCommand(
                Sub(Parameter As Object)
                    Try
                        ' Closes the same way as CloseCommand but saves nothing, neither settings
                        ' nor window size. It is disabled during an upgrade run.
                        Dim Wnd As Window = CType(Parameter, Window)
                        If System.Windows.Application.Current IsNot Nothing Then
                            System.Windows.Application.Current.Windows.Cast(Of Window)().Single(Function(w As Window) w.DataContext Is Me).Close()
                        Else
                            Wnd.Close()
                        End If
                    Catch ex As Exception
                    End Try
                End Sub,
                AddressOf CanCancel)

        End Sub

        Private m_MsgApply As String = String.Empty
        Private m_ApplyCmd As System.Windows.Input.ICommand = Nothing

        Public Property MsgApply As String
            Get
                Return m_MsgApply
            End Get
            Set(ByVal value As String)
                m_MsgApply = value
                Call NotifyPropertyChanged(NameOf(MsgApply))
            End Set
        End Property

        Public ReadOnly Property ApplyCommand As System.Windows.Input.ICommand
            Get
                Return Me.m_ApplyCmd
            End Get
        End Property

        Public Overloads Function CanApply(ByVal Parameter As Object) As Boolean
            Return AsChanged
        End Function

        Private m_CloseCmd As System.Windows.Input.ICommand = Nothing

        Public ReadOnly Property CloseCommand As System.Windows.Input.ICommand
            Get
                Return Me.m_CloseCmd
            End Get
        End Property

        ''' <summary>
        ''' Disabled when no parameter is passed; otherwise enabled only when the inherited Error
        ''' text is empty. In VB, an Error of Nothing also compares equal to String.Empty.
        ''' </summary>
        Public Overloads Function CanClose(ByVal Parameter As Object) As Boolean
            Return If(
                Parameter Is Nothing,
                False,
                Me.Error = String.Empty)
        End Function

        Private m_CancelCmd As System.Windows.Input.ICommand = Nothing

        Public ReadOnly Property CancelCommand As System.Windows.Input.ICommand
            Get
                Return Me.m_CancelCmd
            End Get
        End Property

        Public Overloads Function CanCancel(ByVal Parameter As Object) As Boolean
            Return Not UpgradeProcess
        End Function

        Private m_CanceledCmd As System.Windows.Input.ICommand = Nothing

        ''' <summary>
        ''' Command Raise from window
        ''' Canceled commande
        ''' </summary>
        Public ReadOnly Property CanceledCommand As System.Windows.Input.ICommand
            Get
                Return Me.m_CanceledCmd
            End Get
        End Property

        Public Overloads Function CanCanceled(ByVal Parameter As Object) As Boolean
            Return True
        End Function

        Private m_SelectionChangedCmd As System.Windows.Input.ICommand = Nothing

        Public ReadOnly Property SelectionChangedCmd As System.Windows.Input.ICommand
            Get
                Return Me.m_SelectionChangedCmd
            End Get
        End Property

        Public Overloads Function CanSelectionChanged(ByVal Parameter As Object) As Boolean
            Return Me.SelectCase And Me.DataFamilies.Count > 0
        End Function

        ''' <summary>
        ''' Property Changed
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        Private Sub ViewModel_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Handles Me.PropertyChanged

            ' Ignored until the constructor finishes, so loading from the registry neither marks
            ' settings dirty nor changes the list's selection mode.
            If IsInitialized = True Then
                Select Case e.PropertyName
                    ' Each persisted setting listed here marks AsChanged, which enables Apply and
                    ' makes Close save. Because the Boolean setters notify even when the value
                    ' does not change, setting an option to its current value still marks it
                    ' dirty.
                    Case "FolderSource", "FolderCible"
                        Me.AsChanged = True

                    Case NameOf(IncludeSubFolder)
                        Me.AsChanged = True

                    Case NameOf(OverrideFile)
                        Me.AsChanged = True

                    Case NameOf(NotBackupFile)
                        Me.AsChanged = True

                    Case NameOf(TypeRFA)
                        Me.AsChanged = True

                    Case NameOf(TypeRVT)
                        Me.AsChanged = True

                    Case NameOf(TypeRTE)
                        Me.AsChanged = True

                    Case NameOf(PurgeSchema), NameOf(MsgDeletionList)
                        Me.AsChanged = True

                    Case NameOf(SelectCase)

                        ' Multi-selection mode: Extended selection with the selection cleared, so
                        ' the upgrade button stays disabled until items are picked.
                        If Me.SelectCase Then
                            WndFilesUpgrader.LwList.SelectionMode = Controls.SelectionMode.Extended
                            WndFilesUpgrader.LwList.UnselectAll()
                            Me.Status = $"{Me.DataFamilies.Count} fichier(s) trouvé(s), Aucune sélection..."
                        Else
                            ' All-files mode: DataFamiliesSelected becomes the same collection
                            ' instance as DataFamilies, not a copy. With 12 files, for example,
                            ' the status reads "12 fichier(s) trouvé(s), 12 seront mis à jour...",
                            ' and the list then switches to Single selection.
                            DataFamiliesSelected = DataFamilies
                            Me.Status = $"{Me.DataFamilies.Count} fichier(s) trouvé(s), {Me.DataFamilies.Count} seront mis à jour..."
                            WndFilesUpgrader.LwList.SelectionMode = Controls.SelectionMode.Single

                        End If

                End Select

            End If

        End Sub

#End Region

    End Class

End Namespace
