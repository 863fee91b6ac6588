' Backs a WPF window that finds .rfa, .rvt and .rte files under a source folder, lists them with
' thumbnails and hands all of them or a chosen subset to an UpgradeService that writes to a target
' folder. The constructor needs a fixed order: the window reference first, then the file
' collection and the add-in version, then the per-user registry settings, then list and
' progress-bar setup, then the commands. Settings are bound properties that raise change
' notifications, and a PropertyChanged handler turns later edits into the AsChanged flag used by
' Apply and Close. Buttons run RelayCommands that wrap ApplyService or UpgradeService calls. Their
' Can* predicates read the shared UpgradeProcess, SelectCase and IsUpdated flags. Option Compare
' Text makes the VB string =, <> and Select Case comparisons below case-insensitive.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data

Imports Autodesk.Revit.UI

Imports Dravetix.WIN.Common.FilesFolders
Imports Dravetix.Win.OleStorage.StructuredStorage
Imports Dravetix.WIN.Common.RegistreUtils


Namespace Dravetix.API.FilesUpgrader.MVVM
''' <summary>
''' Holds a direct reference to the window, so besides bindings it also drives controls itself
''' (LwList selection and margins, the progress bar), and most members expect that window to be set.
''' </summary>
Public Class ViewModel
    Inherits ViewBase(Of ViewModel)

    ''' <summary>
    ''' True once a saved setting has been edited after construction; it enables ApplyCommand and
    ''' makes CloseCommand save before closing, and is cleared again after a successful save or
    ''' cancel.
    ''' </summary>
    Public Property AsChanged As Boolean
    ''' <summary>
    ''' Set only at the very end of the constructor so the PropertyChanged handler ignores the
    ''' assignments made while registry values are loaded.
    ''' </summary>
    Public Property IsInitialized As Boolean
    ''' <summary>
    ''' While True, CanUpgradeFilesCmd returns False; a successful FindFilesCmd clears it, which
    ''' re-enables the upgrade button.
    ''' </summary>
    Public Property IsUpdated As Boolean
    Public Event UpgradeFiles(sender As Object)

    'Propérties de la fenêtre et du traitement
    Private m_ObjUpgrade As UpgradeService
    Private m_WndFilesUpgrader As ModelessMvvmFilesUpgrader

    ''' <summary>
    ''' Every step reads state set by an earlier one: GetRegValues resizes the window and uses
    ''' AddInVersion as part of each registry key, and Initialize clears DataFamilies and touches
    ''' window controls, so reordering these lines leads to null references or wrong registry keys.
    ''' </summary>
    Sub New(Wnd As ModelessMvvmFilesUpgrader, CommandData As ExternalCommandData)

        WndFilesUpgrader = Wnd
        ' The service keeps the Revit command data; UpgradeFilesCmd later calls it with this view
        ' model.
        m_ObjUpgrade = New UpgradeService(CommandData)

        DataFamilies = New ObservableCollection(Of FamilyItem)
        AddInVersion = FileFolderWinUtils.GetAddInVersion()

        ' The FolderSource and FolderCible setters set AsChanged while these values load, and the
        ' reset at the end of the constructor undoes that.
        GetRegValues()
        Initialize()

        ' Commands are built after the settings are loaded, because their Can* predicates read
        ' those values as soon as the view queries them.
        InitRelayCommandTitleBar()
        InitRelayCommandFolder()
        InitRelayCommandSelection()
        InitRelayCommandStandards()

        Status = "Prêt..."
        OtherInfos = String.Empty
        Canceled = False
        ' AsChanged is cleared before IsInitialized is raised, so loading from the registry never
        ' counts as an unsaved edit.
        AsChanged = False
        IsInitialized = True

    End Sub
    ''' <summary>
    ''' Empties the file list, rebinds ItemsView, resets the progress bar to 0 of 100 and hides the
    ''' progress area. It can be called again to start a new search with the same collection
    ''' instance.
    ''' </summary>
    Public Sub Initialize()

        DataFamilies.Clear()
        ' Takes the default view of the same collection instance, so the view stays bound after
        ' Clear.
        ItemsView = CollectionViewSource.GetDefaultView(DataFamilies)
        With WndFilesUpgrader

            ' The range is set back to 0..100 here, and UpdateProgressBar changes Maximum to the
            ' file count during a run.
            .CtrlProgressBar.Value = 0
            .CtrlProgressBar.Minimum = 0
            .CtrlProgressBar.Maximum = 100

        End With

        MsgProgressBar = ""

        ' Hidden hides the progress controls, and SetElements then removes the list's top margin.
        SetElements(Visibility.Hidden)

    End Sub
    ''' <summary>
    ''' Shows or hides the progress bar and both status texts together and adjusts the list margin
    ''' to match, so the three controls always share one visibility.
    ''' </summary>
    Public Sub SetElements(Status As Visibility)


        With WndFilesUpgrader

            .CtrlProgressBar.Visibility = Status
            .StatusFileUpgrade.Visibility = Status
            .StatusProgressBar.Visibility = Status

            ' With the progress area hidden the list loses its top margin (5,0,5,5); when it is
            ' shown the margin is a uniform 5.
            If Status = Visibility.Hidden Then
                .LwList.Margin = New Thickness(5, 0, 5, 5)
            Else
                .LwList.Margin = New Thickness(5)
            End If


        End With

        ' Processes pending window messages so the change appears at once even when the caller
        ' keeps the UI thread busy in a long loop.
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Meant to be called once per file during a run; the caption shows the value over the number
    ''' of listed files, not the number of selected files.
    ''' </summary>
    Public Sub UpdateProgressBar(Value As Integer)

        With WndFilesUpgrader
            .CtrlProgressBar.Value = Value
            ' Maximum is taken from DataFamilies.Count on every call, so it follows the list even
            ' if files were added since the last call.
            .CtrlProgressBar.Maximum = DataFamilies.Count
            ' Example: Value 3 with 10 listed files gives Maximum 10 and the caption "3/10".
            MsgProgressBar = String.Format("{0}/{1}", .CtrlProgressBar.Value, .CtrlProgressBar.Maximum)

        End With

        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' IndexList must lie between 0 and DataFamilies.Count - 1, or Item throws. The row is scrolled
    ''' into view and selected, and the list is enabled or disabled as asked.
    ''' </summary>
    Public Sub UpdateListView(IndexList As Integer, IsEnabled As Boolean)

        With WndFilesUpgrader

            ' The same index is used for the collection and for the ListView, which assumes the
            ' view shows DataFamilies unsorted and unfiltered.
            .LwList.ScrollIntoView(DataFamilies.Item(IndexList))
            .LwList.SelectedIndex = IndexList
            .LwList.IsEnabled = IsEnabled
            System.Windows.Forms.Application.DoEvents()

        End With
    End Sub
    ''' <summary>
    ''' The window the constructor receives; the view model reads its controls directly, so it must
    ''' be set before any method that touches controls.
    ''' </summary>
    Public Property WndFilesUpgrader As ModelessMvvmFilesUpgrader
        Get
            Return m_WndFilesUpgrader
        End Get
        Set(value As ModelessMvvmFilesUpgrader)
            m_WndFilesUpgrader = value
            NotifyPropertyChanged("WndFilesUpgrader")
        End Set
    End Property

    'Propriétés de l'action de validation de la fenêtre
    Private m_AddInVersion As String
    Public Property AddInVersion As String
        Get
            Return m_AddInVersion
        End Get
        Set(value As String)
            ' Thanks to Option Compare Text, a value that differs only in letter case counts as
            ' equal and raises no notification; VB also treats Nothing and "" as equal here.
            If value <> m_AddInVersion Then
                m_AddInVersion = value
                NotifyPropertyChanged("AddInVersion")
            End If

        End Set
    End Property
    Private m_StatusFile As String
    ''' <summary>
    ''' A status line for the file being processed, notified on every set even when the value is
    ''' unchanged.
    ''' </summary>
    Public Property StatusFile As String
        Get
            Return m_StatusFile
        End Get
        Set(value As String)
            m_StatusFile = value
            NotifyPropertyChanged("StatusFile")
        End Set
    End Property
    Private m_MsgProgressBar As String
    Public Property MsgProgressBar() As String
        Get
            Return m_MsgProgressBar
        End Get

        Set(ByVal value As String)
            m_MsgProgressBar = value
            NotifyPropertyChanged("MsgProgressBar")
        End Set
    End Property

    Private m_FolderSource As String
    ''' <summary>
    ''' Source folder, searched by FindFiles and checked by CanFindFilesCmd; it is loaded from and
    ''' saved to the registry.
    ''' </summary>
    Public Property FolderSource As String
        Get
            Return m_FolderSource
        End Get
        Set(value As String)
            If value <> m_FolderSource Then
                m_FolderSource = value
                ' AsChanged is set here even before IsInitialized is True, which is why the
                ' constructor resets it afterwards.
                AsChanged = True
                NotifyPropertyChanged("FolderSource")
            End If

        End Set
    End Property
    Private m_FolderCible As String
    ''' <summary>
    ''' Target folder. FindFiles maps source paths onto it, and CanUpgradeFilesCmd requires that it
    ''' exist.
    ''' </summary>
    Public Property FolderCible As String
        Get
            Return m_FolderCible
        End Get
        Set(value As String)
            If value <> m_FolderCible Then
                m_FolderCible = value
                AsChanged = True
                NotifyPropertyChanged("FolderCible")
            End If

        End Set
    End Property
    Private m_IncludeSubFolder As Boolean
    Public Property IncludeSubFolder As Boolean
        Get
            Return m_IncludeSubFolder
        End Get
        Set(value As Boolean)
            ' Like most setters below, this one notifies even when the value is the same, so once
            ' IsInitialized is True any assignment marks the settings as changed through the
            ' PropertyChanged handler.
            m_IncludeSubFolder = value
            NotifyPropertyChanged("IncludeSubFolder")
        End Set
    End Property
    Private m_OverrideFile As Boolean
    ''' <summary>
    ''' When True, FindFiles keeps every file found; when False it drops files whose mapped target
    ''' path already exists.
    ''' </summary>
    Public Property OverrideFile As Boolean
        Get
            Return m_OverrideFile
        End Get
        Set(value As Boolean)
            m_OverrideFile = value
            NotifyPropertyChanged("OverrideFile")
        End Set
    End Property
    Private m_NotBackupFile As Boolean
    Public Property NotBackupFile As Boolean
        Get
            Return m_NotBackupFile
        End Get
        Set(value As Boolean)
            m_NotBackupFile = value
            NotifyPropertyChanged("NotBackupFile")
        End Set
    End Property
    Private m_TypeRFA As Boolean
    ''' <summary>
    ''' TypeRFA, TypeRVT and TypeRTE each choose whether FindFiles searches for *.rfa, *.rvt or
    ''' *.rte respectively.
    ''' </summary>
    Public Property TypeRFA As Boolean
        Get
            Return m_TypeRFA
        End Get
        Set(value As Boolean)
            m_TypeRFA = value
            NotifyPropertyChanged("TypeRFA")
        End Set
    End Property
    Private m_TypeRVT As Boolean
    Public Property TypeRVT As Boolean
        Get
            Return m_TypeRVT
        End Get
        Set(value As Boolean)
            m_TypeRVT = value
            NotifyPropertyChanged("TypeRVT")
        End Set
    End Property
    Private m_TypeRTE As Boolean
    Public Property TypeRTE As Boolean
        Get
            Return m_TypeRTE
        End Get
        Set(value As Boolean)
            m_TypeRTE = value
            NotifyPropertyChanged("TypeRTE")
        End Set
    End Property
    Private m_selectCase As Boolean
    ''' <summary>
    ''' Switches the list between picking files by hand (True, extended selection) and upgrading
    ''' every listed file (False, single selection); the handler at the end of the class applies the
    ''' switch.
    ''' </summary>
    Public Property SelectCase As Boolean
        Get
            Return m_selectCase
        End Get
        Set(value As Boolean)
            m_selectCase = value
            NotifyPropertyChanged("SelectCase")
        End Set
    End Property
    Private m_Canceled As Boolean
    ''' <summary>
    ''' Reset to False at the start of each upgrade run; it is the flag a running upgrade can read
    ''' to stop early.
    ''' </summary>
    Public Property Canceled As Boolean
        Get
            Return m_Canceled
        End Get
        Set(value As Boolean)
            m_Canceled = value
            NotifyPropertyChanged("Canceled")
        End Set
    End Property
    Private m_UpgradeProcess As Boolean
    ''' <summary>
    ''' True only while UpgradeFilesCmd runs, and its Finally block clears it. While it is True, the
    ''' folder pickers, FindFilesCmd and CancelCommand report that they cannot execute.
    ''' </summary>
    Public Property UpgradeProcess As Boolean
        Get
            Return m_UpgradeProcess
        End Get
        Set(value As Boolean)
            m_UpgradeProcess = value
            NotifyPropertyChanged("UpgradeProcess")
        End Set
    End Property
    Private m_PurgeSchema As Boolean
    Public Property PurgeSchema As Boolean
        Get
            Return m_PurgeSchema
        End Get
        Set(value As Boolean)
            m_PurgeSchema = value
            NotifyPropertyChanged("PurgeSchema")
        End Set
    End Property
    Private m_MsgDeletionList As Boolean
    Public Property MsgDeletionList As Boolean
        Get
            Return m_MsgDeletionList
        End Get
        Set(value As Boolean)
            m_MsgDeletionList = value
            NotifyPropertyChanged("MsgDeletionList")
        End Set
    End Property
    Private m_Status As String
    Public Property Status As String
        Get
            Return m_Status
        End Get
        Set(value As String)
            m_Status = value
            NotifyPropertyChanged("Status")
        End Set
    End Property
    Private m_OtherInfos As String
    Public Property OtherInfos As String
        Get
            Return m_OtherInfos
        End Get
        Set(value As String)
            m_OtherInfos = value
            NotifyPropertyChanged("OtherInfos")

        End Set
    End Property

    ''' <summary>
    ''' Default collection view over DataFamilies, obtained in Initialize.
    ''' </summary>
    Public Property ItemsView As ICollectionView

    ''' <summary>
    ''' The listed files; the ListView, the progress maximum and the status counts all read it.
    ''' </summary>
    Public Property DataFamilies() As ObservableCollection(Of FamilyItem)
        Get
            Return m_DataFamilies
        End Get
        Set(value As ObservableCollection(Of FamilyItem))
            m_DataFamilies = value
            NotifyPropertyChanged("DataFamilies")
        End Set
    End Property
    Private m_DataFamilies As ObservableCollection(Of FamilyItem)

    ''' <summary>
    ''' The files handed to the upgrade: UpgradeFilesCmd sets it to a copy of the list's selection,
    ''' and the SelectCase handler points it at DataFamilies itself when SelectCase turns False.
    ''' </summary>
    Public Property DataFamiliesSelected() As ObservableCollection(Of FamilyItem)
        Get
            Return m_DataFamiliesSelected
        End Get
        Set(value As ObservableCollection(Of FamilyItem))
            m_DataFamiliesSelected = value
            NotifyPropertyChanged("DataFamiliesSelected")
        End Set
    End Property
    Private m_DataFamiliesSelected As ObservableCollection(Of FamilyItem)

    ''' <summary>
    ''' Bound to the list's single current item; it is stored and notified only.
    ''' </summary>
    Public Property LwSelectedItems() As FamilyItem
        Get
            Return m_LwSelectedItems
        End Get
        Set(ByVal value As FamilyItem)
            m_LwSelectedItems = value
            NotifyPropertyChanged("LwSelectedItems")
        End Set
    End Property
    Private m_LwSelectedItems As FamilyItem

    'Propriétés des variables de registre
    Private Sub GetRegValues()

        ' The user's Documents folder is the fallback for both folder paths when the registry has
        ' no value yet.
        Dim DefaultPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

        ' Every setting is stored under the current user, keyed by AddInVersion and the
        ' "FILEUPGRADER" section. The fallback defaults are: subfolders, overwrite, .rfa, .rvt and
        ' schema purge on; no-backup, .rte and deletion-list message off.
        FolderSource = CsRegistre.GetRegSZ(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "PathSourceFiles", DefaultPath, False)
        FolderCible = CsRegistre.GetRegSZ(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "PathCibleFiles", DefaultPath, False)
        IncludeSubFolder = CsRegistre.GetRegBool(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "IncludeSubFolder", True)
        OverrideFile = CsRegistre.GetRegBool(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "OverrideFile", True)
        NotBackupFile = CsRegistre.GetRegBool(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "NotBackupFile", False)
        TypeRFA = CsRegistre.GetRegBool(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "IncludeRfaFile", True)
        TypeRVT = CsRegistre.GetRegBool(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "IncludeRvtFile", True)
        TypeRTE = CsRegistre.GetRegBool(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "IncludeRteFile", False)
        PurgeSchema = CsRegistre.GetRegBool(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "PurgeSchemas", True)
        MsgDeletionList = CsRegistre.GetRegBool(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "MsgDeletionList", False)

        ' The window opens at the last saved size, or 800 x 700 the first time.
        WndFilesUpgrader.Height = CsRegistre.GetRegDouble(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "Height", 700, False)
        WndFilesUpgrader.Width = CsRegistre.GetRegDouble(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "Width", 800, False)


    End Sub
    ''' <summary>
    ''' Writes the same keys GetRegValues reads. Because ActualHeight and ActualWidth are used, the
    ''' size is whatever the window has at that moment, even when it is maximized.
    ''' </summary>
    Public Sub SetRegValues()

        'Enregistre les réglages de la fenêtre
        CsRegistre.SetRegSZ(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "PathSourceFiles", FolderSource, False)
        CsRegistre.SetRegSZ(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "PathCibleFiles", FolderCible, False)
        CsRegistre.SetRegBool(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "IncludeSubFolder", IncludeSubFolder, False)
        CsRegistre.SetRegBool(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "OverrideFile", OverrideFile, False)
        CsRegistre.SetRegBool(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "NotBackupFile", NotBackupFile, False)
        CsRegistre.SetRegBool(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "IncludeRfaFile", TypeRFA, False)
        CsRegistre.SetRegBool(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "IncludeRvtFile", TypeRVT, False)
        CsRegistre.SetRegBool(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "IncludeRteFile", TypeRTE, False)
        CsRegistre.SetRegBool(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "PurgeSchemas", PurgeSchema, False)
        CsRegistre.SetRegBool(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "MsgDeletionList", MsgDeletionList, False)
        CsRegistre.SetRegDouble(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "Height", WndFilesUpgrader.ActualHeight, False)
        CsRegistre.SetRegDouble(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "Width", WndFilesUpgrader.ActualWidth, False)


    End Sub
    ''' <summary>
    ''' Shows a folder picker that opens at InputPath, or at "C:\" when InputPath is empty or not an
    ''' existing folder. It returns the chosen folder, or on cancel the start folder, and reports a
    ''' cancel through the ByRef Canceled.
    ''' </summary>
    Public Shared Function FindPath(ByRef Canceled As Boolean, Optional InputPath As String = "C:\") As String

        Dim ResultPath As String = InputPath

        ' Or does not short-circuit, so Directory.Exists also runs for an empty path; it returns
        ' False for it rather than throwing.
        If InputPath = String.Empty Or Not (IO.Directory.Exists(InputPath)) Then InputPath = "C:\"
        ResultPath = InputPath

        Dim msfp As New FolderPicker
        msfp.Title = "Sélectionner un dossier contenant des Familles Revit..."
        msfp.ForceFileSystem = False
        msfp.InputPath = InputPath

        ' The dialog is shown without an owner window.
        Dim BoolResult As Boolean = msfp.ShowDialog(Nothing, False)
        If BoolResult = True Then ResultPath = msfp.ResultPath
        ' Example: starting from a missing folder and pressing Cancel gives Canceled = True and
        ' the return value "C:\".
        Canceled = Not BoolResult
        msfp = Nothing

        Return ResultPath

    End Function

    'Propriétés méthodes liée au traitement
    Private Function FindFiles() As List(Of String)

        ' Collects the files of the checked types, all .rfa first, then .rvt, then .rte, and when
        ' OverrideFile is off removes those whose target copy already exists.
        Dim Files As New List(Of String)
        Dim FoundFiles As New List(Of String)

        If TypeRFA Then Files.AddRange(FileFolderWinUtils.GetRevitFiles(FolderSource, "*.rfa", IncludeSubFolder))
        If TypeRVT Then Files.AddRange(FileFolderWinUtils.GetRevitFiles(FolderSource, "*.rvt", IncludeSubFolder))
        If TypeRTE Then Files.AddRange(FileFolderWinUtils.GetRevitFiles(FolderSource, "*.rte", IncludeSubFolder))

        ' With OverrideFile on, the found list itself is returned as is, without a check against
        ' the target folder.
        If OverrideFile Then
            FoundFiles = Files
        ElseIf Files.Count > 0 Then

            For Each File In Files

                ' The target path comes from replacing the source folder text with the target
                ' folder. Example: source "C:\A", target "C:\B", file "C:\A\sub\x.rfa" is checked
                ' as "C:\B\sub\x.rfa". String.Replace is an ordinal, case-sensitive match and
                ' changes every occurrence.
                Dim Target As String = File.Replace(FolderSource, FolderCible)
                If Not IO.File.Exists(Target) Then FoundFiles.Add(File)

            Next

        End If

        Return FoundFiles

    End Function
    ''' <summary>
    ''' Adds exactly one FamilyItem to DataFamilies for the file. The Status argument is not read.
    ''' </summary>
    Private Sub AddFindFileItem(FileName As String, Status As String)

        Dim Famille As New FamilyItem

        ' A file held open elsewhere is listed with a stock thumbnail and an "in use" status, and
        ' its storage is not opened.
        If FileInUse(FileName) Then

            Famille.Thumbnail = ImageExtention.ImageExtention.ToImageSource(Resources.Resources.Smile_N_32x32)
            Famille.Img = ImageExtention.ImageExtention.ToImageSource(Resources.Resources.Upload)
            Famille.FileName = FileName
            Famille.Status = "*** (En cours d'utilisation) ***"

        Else

            ' The file is read as a structured storage to get its preview image. If the storage
            ' does not initialize, the item is still added but with no file name, images or status
            ' set.
            Dim FamilyStorage = New Storage(FileName)
            If FamilyStorage.IsInitialized Then

                Dim StrStorage As String = FamilyStorage.BasicInfo.ToString
                Famille.Thumbnail = ImageExtention.ImageExtention.ToImageSource(FamilyStorage.ThumbnailImage.GetPreviewAsImage)
                Famille.Img = ImageExtention.ImageExtention.ToImageSource(Resources.Resources.Smile_N_32x32)
                Famille.FileName = FileName
                Famille.Status = "..."

            End If

        End If

        ' Adding to the ObservableCollection updates the bound ListView at once.
        DataFamilies.Add(Famille)

    End Sub
    ''' <summary>
    ''' Returns True when the file exists but cannot be opened for reading with no sharing allowed.
    ''' That happens when another handle is open, but also on any other open failure such as denied
    ''' access. A missing file returns False.
    ''' </summary>
    Function FileInUse(ByVal sFile As String) As Boolean

        Dim bInUse As Boolean = False

        If System.IO.File.Exists(sFile) Then
            Try

                ' The stream is opened and closed at once, only to test whether exclusive access
                ' can be had.
                Using f As New System.IO.FileStream(sFile, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.None)
                End Using

            Catch
                bInUse = True
            End Try
        End If

        Return bInUse

    End Function

    'Propriétés des RelayCommand
    Private Sub InitRelayCommandTitleBar()

        'Commande du contrôle de la barre de titre
        m_SetPreferencesCmd = New RelayCommand(Sub(Parameter As Object)
                                                   ' Each command body below follows one pattern: call
                                                   ' an ApplyService routine with this view model,
                                                   ' write "Error..." to Status when it returns False,
                                                   ' and drop any exception, which leaves Status
                                                   ' unchanged.
                                                   Try
                                                       If Not ApplyService.SetPreferences(Me) Then Status = "Error..."
                                                   Catch ex As Exception
                                                   End Try
                                               End Sub, AddressOf CanSetPreferences)
        m_CloseWindowCmd = New RelayCommand(Sub(Parameter As Object)
                                                Try
                                                    If Not ApplyService.CloseWindow(Me) Then Status = "Error..."
                                                Catch ex As Exception
                                                End Try
                                            End Sub, AddressOf CanCloseWindow)


    End Sub
    ''' <summary>
    ''' Folder commands. Browsing for the source or target folder is blocked during an upgrade,
    ''' while opening or creating a folder is always allowed.
    ''' </summary>
    Private Sub InitRelayCommandFolder()

        'Commandes de traitement des répertoires
        m_FindFolderSourceCmd = New RelayCommand(Sub(Parameter As Object)
                                                     Try
                                                         If Not ApplyService.FindFolderSource(Me) Then Status = "Error..."
                                                     Catch ex As Exception
                                                     End Try
                                                 End Sub, AddressOf CanFindFolderSource)
        m_OpenFolderSourceCmd = New RelayCommand(Sub(Parameter As Object)
                                                     Try
                                                         If Not ApplyService.OpenFolderSource(Me) Then Status = "Error..."
                                                     Catch ex As Exception
                                                     End Try
                                                 End Sub, AddressOf CanOpenFolderSource)
        m_FindFolderCibleCmd = New RelayCommand(Sub(Parameter As Object)
                                                    Try
                                                        If Not ApplyService.FindFolderCible(Me) Then Status = "Error..."
                                                    Catch ex As Exception
                                                    End Try
                                                End Sub, AddressOf CanFindFolderCible)
        m_OpenFolderCibleCmd = New RelayCommand(Sub(Parameter As Object)
                                                    Try
                                                        If Not ApplyService.OpenFolderCible(Me) Then Status = "Error..."
                                                    Catch ex As Exception
                                                    End Try
                                                End Sub, AddressOf CanOpenFolderCible)
        m_CreateFolderCibleCmd = New RelayCommand(Sub(Parameter As Object)
                                                      Try
                                                          ' Unlike the others, a failure to create the target
                                                          ' folder writes a specific French message to Status.
                                                          If Not ApplyService.CreateFolderCible(Me) Then Status = "Erreur lors de la création du dossier cible..."
                                                      Catch ex As Exception
                                                      End Try
                                                  End Sub, AddressOf CanCreateFolderCible)

    End Sub
    ''' <summary>
    ''' Selection, search and upgrade commands, all of which depend on the ListView state and the
    ''' SelectCase mode.
    ''' </summary>
    Private Sub InitRelayCommandSelection()

        'Commandes de traitement des items
        m_SelectNoneCmd = New RelayCommand(Sub(Parameter As Object)
                                               Try
                                                   If Not ApplyService.SelectNone(Me) Then Status = "Error..."
                                               Catch ex As Exception
                                               End Try
                                           End Sub, AddressOf CanSelectNoneCmd)
        m_SelectAllCmd = New RelayCommand(Sub(Parameter As Object)
                                              Try
                                                  If Not ApplyService.SelectAll(Me) Then Status = "Error..."
                                              Catch ex As Exception
                                              End Try
                                          End Sub, AddressOf CanSelectAllCmd)
        m_SelectInverseCmd = New RelayCommand(Sub(Parameter As Object)
                                                  Try
                                                      If Not ApplyService.SelectInverse(Me) Then Status = "Error..."
                                                  Catch ex As Exception
                                                  End Try
                                              End Sub, AddressOf CanSelectInverseCmd)
        m_UpgradeFilesCmd = New RelayCommand(Sub(Parameter As Object)
                                                 Try
                                                     Dim Wnd As ModelessMvvmFilesUpgrader = CType(Parameter, ModelessMvvmFilesUpgrader)
                                                     ' The list's current selection is copied into a new
                                                     ' collection, so later clicks in the list do not
                                                     ' change the set the service receives.
                                                     DataFamiliesSelected = New ObservableCollection(Of FamilyItem)(WndFilesUpgrader.LwList.SelectedItems.Cast(Of FamilyItem).ToList())
                                                     Canceled = False
                                                     ' UpgradeProcess is raised before the long call so
                                                     ' the Can* predicates lock out browsing, searching
                                                     ' and Cancel while it runs.
                                                     UpgradeProcess = True
                                                     Status = "Mise à jour en cours..."
                                                     ' UpgradeFiles returns a number, and any value above
                                                     ' zero is shown as an error.
                                                     If m_ObjUpgrade.UpgradeFiles(Me) > 0 Then Status = "Error..."
                                                 Catch ex As Exception
                                                     Status = "Error..."
                                                 Finally
                                                     ' Runs even after an exception, so the locked-out
                                                     ' commands always become available again.
                                                     UpgradeProcess = False
                                                 End Try
                                             End Sub, AddressOf CanUpgradeFilesCmd)
        m_FindFilesCmd = New RelayCommand(Sub(Parameter As Object)
                                              Try
                                                  ' A successful search clears IsUpdated, which lets
                                                  ' CanUpgradeFilesCmd allow a new upgrade.
                                                  If Not ApplyService.FindFiles(Me) Then
                                                      Status = "Error..."
                                                  Else
                                                      IsUpdated = False
                                                  End If
                                              Catch ex As Exception
                                              End Try
                                          End Sub, AddressOf CanFindFilesCmd)
        m_SelectionChangedCmd = New RelayCommand(Sub(Parameter As Object)
                                                     Try
                                                         Dim Wnd As ModelessMvvmFilesUpgrader = CType(Parameter, ModelessMvvmFilesUpgrader)
                                                         ' Example: 12 files listed and 3 selected gives "12
                                                         ' fichier(s) trouvé(s), 3 sélectionné(s)"; with none
                                                         ' selected the text says so instead.
                                                         If Wnd.LwList.SelectedItems.Count = 0 Then
                                                             Status = String.Format("{0} fichier(s) trouvé(s), Aucun sélectionné(s)", DataFamilies.Count)
                                                         Else
                                                             Status = String.Format("{0} fichier(s) trouvé(s), {1} sélectionné(s)", DataFamilies.Count, Wnd.LwList.SelectedItems.Count)
                                                         End If
                                                     Catch ex As Exception
                                                     End Try
                                                 End Sub, AddressOf CanSelectionChanged)

    End Sub
    ''' <summary>
    ''' Window-level commands: Apply saves settings, Canceled asks ApplyService to cancel, Close
    ''' saves when needed and closes, and Cancel closes without saving.
    ''' </summary>
    Private Sub InitRelayCommandStandards()

        'Commandes standard
        m_ApplyCmd = New RelayCommand(Sub(Parameter As Object)
                                          Try
                                              ' Only a successful save clears AsChanged, which in
                                              ' turn disables ApplyCommand through CanApply.
                                              If ApplyService.SaveToRegistre(Me) Then
                                                  AsChanged = False
                                              Else
                                                  Status = "..."
                                              End If
                                          Catch ex As Exception
                                          End Try
                                      End Sub, AddressOf CanApply)
        m_CanceledCmd = New RelayCommand(Sub(Parameter As Object)
                                             Try
                                                 If ApplyService.Canceled(Me) Then
                                                     AsChanged = False
                                                 Else
                                                     Status = "..."
                                                 End If
                                             Catch ex As Exception
                                             End Try
                                         End Sub, AddressOf CanCanceled)
        m_CloseCmd = New RelayCommand(Sub(Parameter As Object)
                                          Try
                                              ' Unsaved edits are saved before the window closes,
                                              ' and the return value is ignored here.
                                              If AsChanged Then ApplyService.SaveToRegistre(Me)
                                              Dim Wnd As Window = CType(Parameter, Window)
                                              ' The size is stored only in the normal window
                                              ' state, so a maximized or minimized size never
                                              ' becomes the next opening size.
                                              If Wnd.WindowState = WindowState.Normal Then
                                                  CsRegistre.SetRegDouble(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "Height", WndFilesUpgrader.ActualHeight, False)
                                                  CsRegistre.SetRegDouble(RegRootKey.USER, AddInVersion, "FILEUPGRADER", "Width", WndFilesUpgrader.ActualWidth, False)
                                              End If
                                              If System.Windows.Application.Current IsNot Nothing Then
                                                  ' When an application is running, the window to
                                                  ' close is the single one whose DataContext is this
                                                  ' view model; Single throws when there is no such
                                                  ' window or more than one, and that exception is
                                                  ' dropped, leaving the window open.
                                                  System.Windows.Application.Current.Windows.Cast(Of Window).Single(Function(w) w.DataContext Is Me).Close()
                                              Else
                                                  Wnd.Close()
                                              End If
                                              Wnd = Nothing
                                          Catch ex As Exception
                                          End Try
                                      End Sub, AddressOf CanClose)
        m_CancelCmd = New RelayCommand(Sub(Parameter As Object)
                                           Try
                                               ' Closes the same way as CloseCommand but saves
                                               ' neither settings nor window size.
                                               Dim Wnd As Window = CType(Parameter, Window)
                                               If System.Windows.Application.Current IsNot Nothing Then
                                                   System.Windows.Application.Current.Windows.Cast(Of Window).Single(Function(w) w.DataContext Is Me).Close()
                                               Else
                                                   Wnd.Close()
                                               End If
                                           Catch ex As Exception
                                           End Try
                                       End Sub, AddressOf CanCancel)

    End Sub

    ''' <summary>
    ''' Each Msg* property below is a bound text tied to one command; it starts empty and notifies
    ''' on every set.
    ''' </summary>
    Public Property MsgSetPreferences() As String
        Get
            Return m_MsgSetPreferences
        End Get

        Set(ByVal value As String)
            m_MsgSetPreferences = value
            NotifyPropertyChanged("MsgSetPreferences")
        End Set
    End Property
    Private m_MsgSetPreferences As String = String.Empty
    ''' <summary>
    ''' Each command property exposes the RelayCommand built in the InitRelayCommand* methods; it
    ''' returns Nothing if read before the constructor has created it.
    ''' </summary>
    Public ReadOnly Property SetPreferencesCmd() As System.Windows.Input.ICommand
        Get
            Return m_SetPreferencesCmd
        End Get
    End Property
    Private m_SetPreferencesCmd As System.Windows.Input.ICommand = Nothing
    Public Function CanSetPreferences(ByVal Parameter As Object) As Boolean
        Return True
    End Function

    Public Property MsgCloseWindow() As String
        Get
            Return m_MsgCloseWindow
        End Get

        Set(ByVal value As String)
            m_MsgCloseWindow = value
            NotifyPropertyChanged("MsgCloseWindow")
        End Set
    End Property
    Private m_MsgCloseWindow As String = String.Empty
    Public ReadOnly Property CloseWindow() As System.Windows.Input.ICommand
        Get
            Return m_CloseWindowCmd
        End Get
    End Property
    Private m_CloseWindowCmd As System.Windows.Input.ICommand = Nothing
    Public Function CanCloseWindow(ByVal Parameter As Object) As Boolean
        Return True
    End Function

    Public Property MsgFindFolderSource() As String
        Get
            Return m_MsgFindFolderSource
        End Get

        Set(ByVal value As String)
            m_MsgFindFolderSource = value
            NotifyPropertyChanged("MsgFindFolderSource")
        End Set
    End Property
    Private m_MsgFindFolderSource As String = String.Empty
    Public ReadOnly Property FindFolderSourceCmd() As System.Windows.Input.ICommand
        Get
            Return m_FindFolderSourceCmd
        End Get
    End Property
    Private m_FindFolderSourceCmd As System.Windows.Input.ICommand = Nothing
    ''' <summary>
    ''' Browsing for a new source folder is refused while an upgrade runs.
    ''' </summary>
    Public Function CanFindFolderSource(ByVal Parameter As Object) As Boolean
        Return Not UpgradeProcess
    End Function

    Public Property MsgOpenFolderSource() As String
        Get
            Return m_MsgOpenFolderSource
        End Get

        Set(ByVal value As String)
            m_MsgOpenFolderSource = value
            NotifyPropertyChanged("MsgOpenFolderSource")
        End Set
    End Property
    Private m_MsgOpenFolderSource As String = String.Empty
    Public ReadOnly Property OpenFolderSourceCmd() As System.Windows.Input.ICommand
        Get
            Return m_OpenFolderSourceCmd
        End Get
    End Property
    Private m_OpenFolderSourceCmd As System.Windows.Input.ICommand = Nothing
    Public Function CanOpenFolderSource(ByVal Parameter As Object) As Boolean
        Return True
    End Function

    Public Property MsgFindFolderCible() As String
        Get
            Return m_MsgFindFolderCible
        End Get

        Set(ByVal value As String)
            m_MsgFindFolderCible = value
            NotifyPropertyChanged("MsgFindFolderCible")
        End Set
    End Property
    Private m_MsgFindFolderCible As String = String.Empty
    Public ReadOnly Property FindFolderCibleCmd() As System.Windows.Input.ICommand
        Get
            Return m_FindFolderCibleCmd
        End Get
    End Property
    Private m_FindFolderCibleCmd As System.Windows.Input.ICommand = Nothing
    Public Function CanFindFolderCible(ByVal Parameter As Object) As Boolean
        Return Not UpgradeProcess
    End Function

    Public Property MsgOpenFolderCible() As String
        Get
            Return m_MsgOpenFolderCible
        End Get

        Set(ByVal value As String)
            m_MsgOpenFolderCible = value
            NotifyPropertyChanged("MsgOpenFolderCible")
        End Set
    End Property
    Private m_MsgOpenFolderCible As String = String.Empty
    Public ReadOnly Property OpenFolderCibleCmd() As System.Windows.Input.ICommand
        Get
            Return m_OpenFolderCibleCmd
        End Get
    End Property
    Private m_OpenFolderCibleCmd As System.Windows.Input.ICommand = Nothing
    Public Function CanOpenFolderCible(ByVal Parameter As Object) As Boolean
        Return True
    End Function

    Public Property MsgCreateFolderCible() As String
        Get
            Return m_MsgCreateFolderCible
        End Get

        Set(ByVal value As String)
            m_MsgCreateFolderCible = value
            NotifyPropertyChanged("MsgCreateFolderCible")
        End Set
    End Property
    Private m_MsgCreateFolderCible As String = String.Empty
    Public ReadOnly Property CreateFolderCibleCmd() As System.Windows.Input.ICommand
        Get
            Return m_CreateFolderCibleCmd
        End Get
    End Property
    Private m_CreateFolderCibleCmd As System.Windows.Input.ICommand = Nothing
    Public Function CanCreateFolderCible(ByVal Parameter As Object) As Boolean
        Return True
    End Function

    Public Property MsgSelectNoneCmd() As String
        Get
            Return m_MsgSelectNoneCmd
        End Get

        Set(ByVal value As String)
            m_MsgSelectNoneCmd = value
            NotifyPropertyChanged("MsgSelectNoneCmd")
        End Set
    End Property
    Private m_MsgSelectNoneCmd As String = String.Empty
    Public ReadOnly Property SelectNoneCmd() As System.Windows.Input.ICommand
        Get
            Return m_SelectNoneCmd
        End Get
    End Property
    Private m_SelectNoneCmd As System.Windows.Input.ICommand = Nothing
    Public Function CanSelectNoneCmd(ByVal Parameter As Object) As Boolean
        ' Select-none, select-all, select-inverse and selection-changed all need manual selection
        ' mode and at least one listed file.
        Return SelectCase And DataFamilies.Count > 0
    End Function

    Public Property MsgSelectAllCmd() As String
        Get
            Return m_MsgSelectAllCmd
        End Get

        Set(ByVal value As String)
            m_MsgSelectAllCmd = value
            NotifyPropertyChanged("MsgSelectAllCmd")
        End Set
    End Property
    Private m_MsgSelectAllCmd As String = String.Empty
    Public ReadOnly Property SelectAllCmd() As System.Windows.Input.ICommand
        Get
            Return m_SelectAllCmd
        End Get
    End Property
    Private m_SelectAllCmd As System.Windows.Input.ICommand = Nothing
    Public Function CanSelectAllCmd(ByVal Parameter As Object) As Boolean
        Return SelectCase And DataFamilies.Count > 0
    End Function

    Public Property MsgSelectInverseCmd() As String
        Get
            Return m_MsgSelectInverseCmd
        End Get

        Set(ByVal value As String)
            m_MsgSelectInverseCmd = value
            NotifyPropertyChanged("MsgSelectInverseCmd")
        End Set
    End Property
    Private m_MsgSelectInverseCmd As String = String.Empty
    Public ReadOnly Property SelectInverseCmd() As System.Windows.Input.ICommand
        Get
            Return m_SelectInverseCmd
        End Get
    End Property
    Private m_SelectInverseCmd As System.Windows.Input.ICommand = Nothing
    Public Function CanSelectInverseCmd(ByVal Parameter As Object) As Boolean
        Return SelectCase And DataFamilies.Count > 0
    End Function

    Public Property MsgUpgradeFilesCmd() As String
        Get
            Return m_MsgUpgradeFilesCmd
        End Get

        Set(ByVal value As String)
            m_MsgUpgradeFilesCmd = value
            NotifyPropertyChanged("MsgUpgradeFilesCmd")
        End Set
    End Property
    Private m_MsgUpgradeFilesCmd As String = String.Empty
    Public ReadOnly Property UpgradeFilesCmd() As System.Windows.Input.ICommand
        Get
            Return m_UpgradeFilesCmd
        End Get
    End Property
    Private m_UpgradeFilesCmd As System.Windows.Input.ICommand = Nothing
    ''' <summary>
    ''' Requires the target folder to exist and IsUpdated to be False. In manual mode at least one
    ''' row must also be selected in the list, and otherwise at least one file must be listed.
    ''' </summary>
    Public Function CanUpgradeFilesCmd(ByVal Parameter As Object) As Boolean

        Dim bResult As Boolean = False

        If SelectCase Then
            ' And evaluates every operand, so Directory.Exists runs on each re-query even when
            ' nothing is selected.
            bResult = WndFilesUpgrader.LwList.SelectedItems.Count > 0 And
                      IO.Directory.Exists(FolderCible) And
                      Not IsUpdated
        Else

            ' Example: SelectCase off, 12 files listed, target folder present and IsUpdated False
            ' gives True.
            bResult = DataFamilies.Count > 0 And
                      IO.Directory.Exists(FolderCible) And
                      Not IsUpdated
        End If

        Return bResult
    End Function

    Public Property MsgFindFilesCmd() As String
        Get
            Return m_MsgFindFilesCmd
        End Get

        Set(ByVal value As String)
            m_MsgFindFilesCmd = value
            NotifyPropertyChanged("MsgFindFilesCmd")
        End Set
    End Property
    Private m_MsgFindFilesCmd As String = String.Empty
    Public ReadOnly Property FindFilesCmd() As System.Windows.Input.ICommand
        Get
            Return m_FindFilesCmd
        End Get
    End Property
    Private m_FindFilesCmd As System.Windows.Input.ICommand = Nothing
    Public Function CanFindFilesCmd(ByVal Parameter As Object) As Boolean
        ' Searching needs an existing source folder and no running upgrade.
        Return IO.Directory.Exists(FolderSource) And Not UpgradeProcess
    End Function

    Public Property MsgApply() As String
        Get
            Return m_MsgApply
        End Get

        Set(ByVal value As String)
            m_MsgApply = value
            NotifyPropertyChanged("MsgApply")
        End Set
    End Property
    Private m_MsgApply As String = String.Empty
    Public ReadOnly Property ApplyCommand() As System.Windows.Input.ICommand
        Get
            Return m_ApplyCmd
        End Get
    End Property
    Private m_ApplyCmd As System.Windows.Input.ICommand = Nothing
    Public Function CanApply(ByVal Parameter As Object) As Boolean
        ' Apply is enabled only when there are unsaved setting changes.
        Return AsChanged
    End Function

    Public ReadOnly Property CloseCommand() As System.Windows.Input.ICommand
        Get
            Return m_CloseCmd
        End Get
    End Property
    Private m_CloseCmd As System.Windows.Input.ICommand = Nothing
    Public Function CanClose(ByVal Parameter As Object) As Boolean
        ' Close needs the window passed as the command parameter and an empty Error value.
        Return Parameter IsNot Nothing AndAlso [Error] = String.Empty
    End Function

    Public ReadOnly Property CancelCommand() As System.Windows.Input.ICommand
        Get
            Return m_CancelCmd
        End Get
    End Property
    Private m_CancelCmd As System.Windows.Input.ICommand = Nothing
    Public Function CanCancel(ByVal Parameter As Object) As Boolean
        ' Cancel is blocked during an upgrade, so the window cannot be closed that way mid-run.
        Return Not UpgradeProcess
    End Function

    Public ReadOnly Property CanceledCommand() As System.Windows.Input.ICommand
        Get
            Return m_CanceledCmd
        End Get
    End Property
    Private m_CanceledCmd As System.Windows.Input.ICommand = Nothing
    Public Function CanCanceled(ByVal Parameter As Object) As Boolean
        Return True
    End Function

    Public ReadOnly Property SelectionChangedCmd() As System.Windows.Input.ICommand
        Get
            Return m_SelectionChangedCmd
        End Get
    End Property
    Private m_SelectionChangedCmd As System.Windows.Input.ICommand = Nothing
    Public Function CanSelectionChanged(ByVal Parameter As Object) As Boolean
        ' Selection-change reporting runs only in manual mode with a non-empty list.
        Return SelectCase And DataFamilies.Count > 0
    End Function

    'Gestion du changement de valeur des propriétés de la classe
    Private Sub ViewModel_PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Handles Me.PropertyChanged

        ' Ignored until the constructor finishes; after that, each saved setting marks AsChanged,
        ' and a SelectCase change reconfigures the list. Because of Option Compare Text, the
        ' property names match regardless of letter case.
        If IsInitialized Then

            Select Case e.PropertyName

                ' Only the persisted settings listed in these cases set AsChanged; status,
                ' progress and list properties never do.
                Case "FolderSource", "FolderCible"
                    AsChanged = True

                Case "IncludeSubFolder"
                    AsChanged = True

                Case "OverrideFile"
                    AsChanged = True

                Case "NotBackupFile"
                    AsChanged = True

                Case "TypeRFA"
                    AsChanged = True

                Case "TypeRVT"
                    AsChanged = True

                Case "TypeRTE"
                    AsChanged = True

                Case "PurgeSchema", "MsgDeletionList"
                    AsChanged = True

                Case "SelectCase"

                    ' Manual mode allows multi-selection and starts from an empty selection.
                    ' Example: 7 files gives "7 fichier(s) trouvé(s), Aucune sélection...".
                    If SelectCase Then
                        WndFilesUpgrader.LwList.SelectionMode = SelectionMode.Extended
                        WndFilesUpgrader.LwList.UnselectAll()
                        Status = String.Format("{0} fichier(s) trouvé(s), Aucune sélection...", DataFamilies.Count)
                    Else
                        ' Automatic mode targets every listed file by sharing the DataFamilies
                        ' instance rather than copying it. Example: 7 files gives "7 fichier(s)
                        ' trouvé(s), 7 seront mis à jour...", because {0} appears twice.
                        DataFamiliesSelected = DataFamilies
                        Status = String.Format("{0} fichier(s) trouvé(s), {0} seront mis à jour...", DataFamilies.Count)
                        ' Single selection mode is set after the status text, and the list then
                        ' allows only one highlighted row.
                        WndFilesUpgrader.LwList.SelectionMode = SelectionMode.Single
                    End If

            End Select

        End If

    End Sub

End Class
End Namespace
