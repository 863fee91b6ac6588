' Lets the user build a list of file-name patterns (picked from the registered file types with
' their shell icons, typed in, or loaded from a saved named filter), find the files that match
' them under a start folder, and delete all of them or a selection. The constructor reads registry
' settings, the icon table, saved filters and the recent-paths list, and Window_Loaded then
' applies the remembered default filter. A search runs BtnFindFiles_Click, then SearchDirectories,
' then SearchFilterFiles, and stores the result in FoundFiles; a cleanup runs BtnCleanUp_Click,
' then SetCleaner, which skips files it cannot open exclusively. The window is its own binding
' source, so each property setter raises PropertyChanged, and BtnClose_Click writes the settings
' and the recent-paths list back. Option Compare Text makes the = string comparisons in this file
' case-insensitive, but method calls such as Contains and StartsWith keep their own rules.
Option Compare Text

#Region " IMPORTS "

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports Gravity.WPF.FilesCleaner.FilesFolders
Imports System.Windows.Data
Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.RegistreUtils
Imports Gravity.WPF.FilesCleaner.DoEvents

#End Region

Namespace Gravity.WPF.FilesCleaner

Public Class MainWindow
    Implements INotifyPropertyChanged

#Region " PrivateMember "

    Private m_FoundFiles As ObservableCollection(Of FilesListItem)
    Private m_FoundDirectories As List(Of String)
    Private m_FilesDeleted As Integer
    Private m_StartPath As String
    Private m_CheckBoxFrom As Boolean
    Private m_IncludeSubFolder As Boolean
    Private m_EnabledTab As Boolean
    ''' <summary>
    ''' Keyed by extensions such as ".log". GetLwImage passes the value, as a string, to
    ''' ExtractIconFromFile, and SetLwItems and SetLwList list the keys.
    ''' </summary>
    Private IconsInfo As Hashtable
    Private CurrentSize As ImageSize
    Private m_Items As List(Of LwViewData)
    ''' <summary>
    ''' Exact file names (no wildcards) dropped from search results. An empty array means nothing is
    ''' excluded.
    ''' </summary>
    Private m_ItemsFileExclue As String()
    Private m_ItemSelected As Integer
    Private m_ItemsFilter As ObservableCollection(Of LwViewData)
    Private m_ItemFilterSelected As Integer
    Private m_StatusText As String
    Private m_StatusRight As String
    Private m_DefaultFilters As ObservableCollection(Of FilterItem)
    Private m_DefaultFiltersIndex As Integer

    ''' <summary>
    ''' Patterns of the first built-in filter. Entries without a wildcard match only that exact file
    ''' name when passed to EnumerateFiles.
    ''' </summary>
    Private FilterAutocad() As String = {"dwg 16x16.bmp", "acad.err", "plot.log", "*.dwl", "*.dwl2", "*.ac$", "*.sv$", "*.tmp", "*.bak"}
    Private FilterRevit() As String = {"*.rfa", "*.00*.rvt", "*.00*.rfa", "*.00*.rte"}
    ''' <summary>
    ''' A single element holding a comma-joined list of names. It is passed as the exclusion list of
    ''' the third built-in filter.
    ''' </summary>
    Private FilterRevitWithExclusion() As String = {"IXTELIO_PEDB20_CROSS_310.083.rfa,IXTELIO_PEDB20_CROSS_310.102.rfa,IXTELIO_PEDB20_CROSS_310.103.rfa,IXTELIO_PEDB20_CROSS_310.105.rfa,IXTELIO_PEDB20_ELW_308.006.rfa,IXTELIO_PEDB20_ELW_308.007.rfa"}

    ''' <summary>
    ''' Loads and saves the recent start paths in "MruList.xml". m_MruListPath is the list it
    ''' returned, shown through MruListPath and extended on close.
    ''' </summary>
    Private m_ObjMruListPath As MruListPath
    Private m_MruListPath As List(Of String)

#End Region

#Region " PublicMember "

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region " Public Constructors "

    Public Sub New()

        InitializeComponent()

        ' XAML bindings resolve against this window's own properties, so their PropertyChanged
        ' events drive the UI.
        DataContext = Me
        ' Récupération des icônes et noms des fichiers enregistrés. (Utilisé pour le filtre des fichiers).
        IconsInfo = RegisteredFileType.GetFileTypeAndIcon()
        CurrentSize = ImageSize.Large

        ' If any step below throws, a message is shown and the later fields keep whatever they
        ' held, possibly Nothing.
        Try
            GetRegistre()
            ' Needs IconsInfo already loaded: it fills Items with every registered extension,
            ' sorted by name.
            SetLwItems(String.Empty)

            m_ItemsFilter = New ObservableCollection(Of LwViewData)
            m_FoundDirectories = New List(Of String)
            m_FoundFiles = New ObservableCollection(Of FilesListItem)

            m_EnabledTab = True

            ' Chargement des filtres par défaut depuis le fichier de config.
            DefaultFilters = DatasTools.LoadXmlDatas(DatasTools.GetDefaultXmlFullFileName("DataFilter.xml"), True)

            ' Set to an empty array rather than Nothing, so SearchFilterFiles can test Length
            ' before any filter has been applied.
            ItemsFileExclue = Array.Empty(Of String)
            m_ObjMruListPath = New MruListPath("MruList.xml")
            m_MruListPath = m_ObjMruListPath.MruList

            ' CollectionViewSource returns one shared default view per source, so this predicate
            ' runs whenever that view is refreshed by ChpLwToCleaner_TextChanged.
            Dim defaultView As CollectionView = CType(CollectionViewSource.GetDefaultView(Items), CollectionView)
            defaultView.Filter = New Predicate(Of Object)(AddressOf UserFilter)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Erreur FileCleaner Loaded", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try

    End Sub

#End Region

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)

        ' Brings the window forward and lets pending UI work run, so the window is drawn before
        ' the filter is applied.
        Activate()
        Application.Current.DoEvents()

        If CtrlDefaultFilter() Then
            ' The index read from the registry is checked against the combo box. For example, a
            ' stored 5 with three filters selects entry 0, and on that branch SetDefaultFilter is
            ' not called, so ItemsFilter is not filled from it here.
            If DefaultFiltersIndex >= 0 AndAlso DefaultFiltersIndex < CbDefaultFilters.Items.Count Then
                CbDefaultFilters.SelectedIndex = DefaultFiltersIndex
                SetDefaultFilter()
            Else
                CbDefaultFilters.SelectedIndex = 0
            End If
        Else
            MessageBox.Show("Veuillez créer un filtre par défaut !.", "Filtre par défaut", MessageBoxButton.OK, MessageBoxImage.Warning)
        End If

        StatusText = "Prêt..."
        ProgressBar.Value = 0

    End Sub

#Region " Public Prop "

    ''' <summary>
    ''' Makes sure DefaultFilters is not Nothing and, when no filters were loaded from
    ''' DataFilter.xml, seeds the three built-in filters.
    ''' </summary>
    Private Function CtrlDefaultFilter() As Boolean

        Dim Result As Boolean = False

        If DefaultFilters Is Nothing Then
            DefaultFilters = New ObservableCollection(Of FilterItem)
        End If

        If DefaultFilters.Count = 0 Then
            DefaultFilters.Add(New FilterItem("Autocad", FilterAutocad, ItemsFileExclue))
            DefaultFilters.Add(New FilterItem("Revit", FilterRevit, ItemsFileExclue))
            ' Reuses the second filter's patterns, but with FilterRevitWithExclusion as its
            ' exclusion list.
            DefaultFilters.Add(New FilterItem("Revit Gravity *(exclusion)", FilterRevit, FilterRevitWithExclusion))
            ' Only a negative stored index is replaced. The registry default is 0, so in that case
            ' the first filter stays selected.
            If DefaultFiltersIndex < 0 Then DefaultFiltersIndex = 2
            Result = True
        Else
            Result = True
        End If

        Return Result

    End Function

    ''' <summary>
    ''' Each property setter below stores the value and raises PropertyChanged with its own name.
    ''' Bound lists see a new instance only when the whole collection is assigned.
    ''' </summary>
    Public Property FoundFiles() As ObservableCollection(Of FilesListItem)
        Get
            Return m_FoundFiles
        End Get
        Set(ByVal value As ObservableCollection(Of FilesListItem))
            m_FoundFiles = value
            NotifyPropertyChanged("FoundFiles")
        End Set
    End Property
    Public Property FoundDirectories() As List(Of String)
        Get
            Return m_FoundDirectories
        End Get
        Set(ByVal value As List(Of String))
            m_FoundDirectories = value
            NotifyPropertyChanged("FoundDirectories")
        End Set
    End Property

    Public Property StartPath() As String
        Get
            Return m_StartPath
        End Get
        Set(ByVal value As String)
            m_StartPath = value
            NotifyPropertyChanged("StartPath")
        End Set
    End Property
    Public Property CheckBoxFrom() As Boolean
        Get
            Return m_CheckBoxFrom
        End Get
        Set(ByVal value As Boolean)
            m_CheckBoxFrom = value
            NotifyPropertyChanged("CheckBoxFrom")
        End Set
    End Property
    Public Property IncludeSubFolder() As Boolean
        Get
            Return m_IncludeSubFolder
        End Get
        Set(ByVal value As Boolean)
            m_IncludeSubFolder = value
            NotifyPropertyChanged("IncludeSubFolder")
        End Set
    End Property

    Public Property Items() As List(Of LwViewData)
        Get
            Return m_Items
        End Get
        Set(
            ByVal value As List(Of LwViewData))

            m_Items = value
            NotifyPropertyChanged("Items")
        End Set
    End Property

    Public Property ItemSelected() As Integer
        Get
            Return m_ItemSelected
        End Get
        Set(
            ByVal value As Integer)

            m_ItemSelected = value
            NotifyPropertyChanged("ItemSelected")
        End Set
    End Property

    Public Property ItemFilterSelected() As Integer
        Get
            Return m_ItemFilterSelected
        End Get
        Set(
            ByVal value As Integer)

            m_ItemFilterSelected = value
            NotifyPropertyChanged("ItemFilterSelected")
        End Set
    End Property

    Public Property ItemsFilter() As ObservableCollection(Of LwViewData)
        Get
            Return m_ItemsFilter
        End Get
        Set(
            ByVal value As ObservableCollection(Of LwViewData))

            m_ItemsFilter = value
            NotifyPropertyChanged("ItemsFilter")
        End Set
    End Property

    Public Property DefaultFilters() As ObservableCollection(Of FilterItem)
        Get
            Return m_DefaultFilters
        End Get
        Set(
            ByVal value As ObservableCollection(Of FilterItem))

            m_DefaultFilters = value
            NotifyPropertyChanged("DefaultFilters")
        End Set
    End Property


    ''' <summary>
    ''' Set to False while a search or a deletion runs on the UI thread, and back to True when it
    ''' ends.
    ''' </summary>
    Public Property EnabledTab() As Boolean
        Get
            Return m_EnabledTab
        End Get
        Set(
            ByVal value As Boolean)

            m_EnabledTab = value
            NotifyPropertyChanged("EnabledTab")
        End Set
    End Property

    Public Property MruListPath() As List(Of String)
        Get
            Return m_MruListPath
        End Get
        Set(
            ByVal value As List(Of String))

            m_MruListPath = value
            NotifyPropertyChanged("MruListPath")
        End Set
    End Property

#End Region

    Public Property StatusText() As String
        Get
            Return m_StatusText
        End Get
        Set(
            ByVal value As String)

            m_StatusText = value
            NotifyPropertyChanged("StatusText")
        End Set
    End Property

    Public Property StatusRight() As String
        Get
            Return m_StatusRight
        End Get
        Set(
            ByVal value As String)

            m_StatusRight = value
            NotifyPropertyChanged("StatusRight")
        End Set
    End Property

    ''' <summary>
    ''' Compared with IsFileExclude by exact, case-sensitive name, without the directory.
    ''' </summary>
    Public Property ItemsFileExclue() As String()
        Get
            Return m_ItemsFileExclue
        End Get
        Set(
            ByVal value As String())

            m_ItemsFileExclue = value
            NotifyPropertyChanged("ItemsFileExclue")
        End Set
    End Property

    ''' <summary>
    ''' Loaded from the registry, but SetRegistre saves the combo box's SelectedIndex, not this
    ''' property.
    ''' </summary>
    Public Property DefaultFiltersIndex() As Integer
        Get
            Return m_DefaultFiltersIndex
        End Get
        Set(
            ByVal value As Integer)

            m_DefaultFiltersIndex = value
            NotifyPropertyChanged("DefaultFiltersIndex")
        End Set
    End Property

#Region " Registre "

    ''' <summary>
    ''' Reads four values under HKEY_CURRENT_USER, each with a default: both check boxes True, start
    ''' folder "C:\", filter index 0.
    ''' </summary>
    Private Sub GetRegistre()

        CheckBoxFrom = CsRegistre.GetRegBool(RegRootKey.HKEY_CURRENT_USER, "Win", "FILECLEANER", "CkCheckBoxFrom", True)
        IncludeSubFolder = CsRegistre.GetRegBool(RegRootKey.HKEY_CURRENT_USER, "Win", "FILECLEANER", "CkIncludeSubFolder", True)
        StartPath = CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, "Win", "FILECLEANER", "RootFolder", "C:\", False)
        DefaultFiltersIndex = CsRegistre.GetRegDword(RegRootKey.HKEY_CURRENT_USER, "Win", "FILECLEANER", "DefaultFiltersIndex", 0, False)

    End Sub

    Private Sub SetRegistre()

        CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, "Win", "FILECLEANER", "CkCheckBoxFrom", CheckBoxFrom, False)
        CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, "Win", "FILECLEANER", "CkIncludeSubFolder", IncludeSubFolder, False)
        CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, "Win", "FILECLEANER", "RootFolder", StartPath, False)
        ' A combo box with no selection stores -1 here, which the range check in Window_Loaded
        ' turns into 0 on the next start.
        CsRegistre.SetRegDword(RegRootKey.HKEY_CURRENT_USER, "Win", "FILECLEANER", "DefaultFiltersIndex", CbDefaultFilters.SelectedIndex, False)

    End Sub

#End Region

    Private Sub BtnCleanUp_Click(sender As Object, e As RoutedEventArgs)
        Dim NbSelected = LwListFiles.SelectedItems.Count
        Dim NbTotal = FoundFiles.Count
        Dim Msg As String
        Dim FromListView As Boolean = False
        ' IsChecked is a nullable Boolean, so an indeterminate box makes the condition false, just
        ' as a checked box does. For example, with 10 files found, 3 selected and the box
        ' unchecked, the prompt asks about 10. With no files found, it asks about the selection.
        If NbTotal > 0 AndAlso Not CkEditFilesList.IsChecked Then
            Msg = $"Voulez-vous vraiment supprimer {NbTotal} Fichier(s)"
        Else
            Msg = $"Voulez-vous vraiment supprimer {NbSelected} Fichier(s)"
            FromListView = True
        End If

        If MessageBox.Show(Msg, "Nettoyage", MessageBoxButton.YesNo, MessageBoxImage.Question) = MessageBoxResult.Yes Then
            SetCleaner(FromListView)
        End If
    End Sub

    Private Sub BtnClose_Click(sender As Object, e As RoutedEventArgs)
        ' Settings and the recent-paths list are saved only on this path through the window,
        ' before Close.
        SetRegistre()
        MajMruList()
        m_ObjMruListPath.SetMruList(m_MruListPath)
        Me.Close()
    End Sub

    Private Sub MajMruList()

        ' List.Contains compares strings exactly, so paths that differ only in letter case are
        ' both kept.
        If Not String.IsNullOrEmpty(CbStartPath.Text) AndAlso Not m_MruListPath.Contains(CbStartPath.Text) Then
            m_MruListPath.Add(CbStartPath.Text)
        End If

    End Sub

#Region " Filter "

    Private Sub BtnDefaultFilter_Click(sender As Object, e As RoutedEventArgs)
        SetDefaultFilter()
    End Sub
    Private Sub SetDefaultFilter()

        ' A new collection is assigned instead of being cleared, so bindings to ItemsFilter see
        ' the change through PropertyChanged.
        Me.ItemsFilter = New ObservableCollection(Of LwViewData)
        Dim PreList As New List(Of LwViewData)
        ' Requires a FilterItem to be selected in CbDefaultFilters. Each pattern gets the icon
        ' that GetLwImage finds for its extension.
        For Each item In DirectCast(CbDefaultFilters.SelectedItem, FilterItem).FilterArray
            Dim Data As New LwViewData(Me.GetLwImage(item), item)
            PreList.Add(Data)
        Next

        ' SortList is the same list object as PreList, so sorting it reorders PreList. For
        ' example, "*.tmp", "*.bak" becomes "*.bak", "*.tmp".
        Dim SortList = PreList
        SortList.Sort(Function(x, y) String.Compare(x.Name, y.Name))
        For Each Lw As LwViewData In PreList
            Me.ItemsFilter.Add(Lw)
        Next

        ' The exclusion list of the chosen filter replaces any earlier one and applies to the next
        ' search.
        Me.ItemsFileExclue = DirectCast(CbDefaultFilters.SelectedItem, FilterItem).ExcludeFile

    End Sub

    Private Sub BtnAddFilter_Click(sender As Object, e As RoutedEventArgs)

        Dim LwItemToFind = ChpLwFilters.Text

        ' Under Option Compare Text this = is case-insensitive, so "*.TMP" is treated as a
        ' duplicate of "*.tmp".
        If Not ItemsFilter.ToList.Exists(Function(x) x.Name = LwItemToFind) Then
            Dim Data As New LwViewData(Me.GetLwImage(LwItemToFind), LwItemToFind)
            ItemsFilter.Add(Data)
        End If

    End Sub

    Private Sub BtnSupFilter_Click(sender As Object, e As RoutedEventArgs)
        ItemsFilter.Clear()
    End Sub

    Private Sub BtnFindFiles_Click(sender As Object, e As RoutedEventArgs)

        If Not Directory.Exists(StartPath) Then
            MessageBox.Show($"Le dossier {StartPath} n'existe pas !.", "Recherche", MessageBoxButton.OK, MessageBoxImage.Warning)
            Return
        End If

        StatusText = "Veuillez patienter, recherche des dossiers selon le filtre... (Peut prendre du temps !.)"
        StatusRight = ""
        ' The search blocks the UI thread, so tabs are disabled and the message queue is pumped
        ' first to show the status text.
        EnabledTab = False

        Application.Current.DoEvents()

        Dim filters As List(Of String) = New List(Of String)()
        For Each item As LwViewData In ItemsFilter
            Dim sSearchPattern As String = item.Name
            ' A bare extension becomes a wildcard pattern: ".log" turns into "*.log". Other
            ' entries are used as written.
            If item.Name.StartsWith("."c) Then
                sSearchPattern = "*" & item.Name
            End If
            filters.Add((sSearchPattern))
        Next

        ' Returns the start path first, then every subfolder if IncludeSubFolder is set.
        FoundDirectories = Me.SearchDirectories()

        StatusText = "Veuillez patienter, recherche des fichiers selon le filtre... (Peut prendre du temps !.)"
        StatusRight = $"{FoundDirectories.Count.ToString()} dossier(s) trouvé..."

        Application.Current.DoEvents()

        FoundFiles = SearchFilterFiles(FoundDirectories, filters.ToArray())

        StatusText = $"{FoundFiles.Count} Fichier(s) trouvé(s) dans {FoundDirectories.Count} Dossier(s)"
        StatusRight = ""
        EnabledTab = True

        Application.Current.DoEvents()

    End Sub

    Private Sub BtnSaveFilter_Click(sender As Object, e As RoutedEventArgs)
        ' Requires at least one saved filter and at least one pattern in LwToCleaner.
        If CbDefaultFilters.Items.Count > 0 AndAlso LwToCleaner.Items.Count > 0 Then
            Dim Filters = New List(Of String)
            For Each item As LwViewData In ItemsFilter
                Filters.Add(item.Name)
            Next

            ' Patterns are stored as one comma-separated string. For example, {"*.bak", "*.tmp"}
            ' becomes "*.bak,*.tmp".
            Dim sFilters = String.Join(","c, Filters.ToArray())
            ' Overwrites only the patterns of the selected filter. Its name and exclusion list
            ' stay as they were.
            DefaultFilters(Me.CbDefaultFilters.SelectedIndex).FilterContent = sFilters
            ' The whole DefaultFilters collection is rewritten to DataFilter.xml. The confirmation
            ' is shown only when SaveXmlDatas returns True.
            If DatasTools.SaveXmlDatas(DatasTools.GetDefaultXmlFullFileName("DataFilter.xml"), DefaultFilters) Then
                MessageBox.Show("Le filtre a été enregistrer avec succès !.", "Enregistre le Filtre", MessageBoxButton.OK, MessageBoxImage.Information)
            End If
        End If
    End Sub

    Private Sub BtnSaveFilterAs_Click(sender As Object, e As RoutedEventArgs)

        If LwToCleaner.Items.Count > 0 Then
            Dim Filters = New List(Of String)
            For Each item As LwViewData In ItemsFilter
                Filters.Add(item.Name)
            Next

            ' The dialog receives the existing filters and supplies the name for the new one.
            Dim DialogBoxFilter As New Dialog(DefaultFilters)
            DialogBoxFilter.Owner = Me
            DialogBoxFilter.ShowDialog()

            ' DialogResult is a nullable Boolean, and = True holds only when the dialog was
            ' confirmed.
            If DialogBoxFilter.DialogResult = True Then
                Dim sFilters = String.Join(","c, Filters.ToArray())
                ' The new filter gets a name and patterns only, so it carries no exclusion list.
                Dim fi As New FilterItem
                fi.FilterName = DialogBoxFilter.FilterName
                fi.FilterContent = sFilters
                DefaultFilters.Add(fi)

                If DatasTools.SaveXmlDatas(DatasTools.GetDefaultXmlFullFileName("DataFilter.xml"), DefaultFilters) Then
                    MessageBox.Show("Le filtre a été enregistrer avec succès !.", "Enregistre le Filtre sous...", MessageBoxButton.OK, MessageBoxImage.Information)
                End If
            End If
        End If

    End Sub

#End Region

#Region " Files Directories "

    Private Sub BtnFindStartPath_Click(sender As Object, e As RoutedEventArgs)

        Dim Canceled As Boolean
        Dim sFolderPath As String
        sFolderPath = FindFolderPath(Environment.SpecialFolder.Desktop, "Recherche un dossier", Canceled)
        ' On cancel, FindFolderPath still returns the desktop path, so the Canceled flag is what
        ' keeps StartPath unchanged.
        If Not sFolderPath = String.Empty And Not Canceled Then
            StartPath = sFolderPath
        End If
    End Sub

#Region " Routine "

    ''' <summary>
    ''' Opens a folder picker starting at the given special folder. It returns the chosen path, or
    ''' that starting path if the picker is not confirmed, and reports which case happened through
    ''' Canceled.
    ''' </summary>
    Public Shared Function FindFolderPath(RootFolder As Environment.SpecialFolder, ByVal FolderFindMessage As String, ByRef Canceled As Boolean) As String

        Dim ActualFolderPath = Environment.GetFolderPath(RootFolder)
        Dim RésultatName As String

        Dim ofd As FolderPicker = New FolderPicker
        ofd.Title = FolderFindMessage
        ofd.ForceFileSystem = False
        ofd.InputPath = ActualFolderPath
        'Affichage du dialogue (OwnerDialog=null: no owner parent windows)
        Dim bConfirmed As Boolean = ofd.ShowDialog(Nothing, False)
        If bConfirmed Then
            RésultatName = ofd.ResultName
            ActualFolderPath = ofd.ResultPath
        End If
        Canceled = Not bConfirmed
        ofd = Nothing

        Return ActualFolderPath

    End Function

#End Region

    Private Sub BtnOpenFolder_Click(sender As Object, e As RoutedEventArgs)
        ' Uses the combo box text rather than StartPath, so an edited but not yet applied path is
        ' the one that gets opened.
        If Directory.Exists(CbStartPath.Text) Then
            Process.Start("explorer.exe", CbStartPath.Text)
        Else
            MessageBox.Show($"Le dossier {CbStartPath.Text} n'existe pas !.", "Ouvre un dossier", MessageBoxButton.OK, MessageBoxImage.Warning)
        End If
    End Sub

#End Region

#Region " Cleaner "

    Private Sub SetCleaner(FromListView As Boolean)

        ' Works on a copied list, so changes to the selection or to FoundFiles cannot disturb the
        ' loop.
        Dim FilesToDelete As List(Of FilesListItem)
        If FromListView Then
            FilesToDelete = LwListFiles.SelectedItems.Cast(Of FilesListItem)().ToList()
        Else
            FilesToDelete = FoundFiles.ToList()
        End If

        ' The property raises a change notification, so the tabs stay disabled during the deletion.
        EnabledTab = False
        ProgressBar.Visibility = Visibility.Visible
        StatusBarRight.Visibility = Visibility.Hidden
        m_FilesDeleted = 0

        With ProgressBar
            .Minimum = 0
            ' The bar advances only for deleted files. For example, with 5 files of which 2 are
            ' locked, it stops at 3 of 5 and the status reads "3 … sur 5".
            .Maximum = FilesToDelete.Count
            .Value = 0
        End With

        Try
            For Each FileToDelete As FilesListItem In FilesToDelete
                Try
                    ' The full path is rebuilt from the item's folder and name as they were found
                    ' by the search.
                    Dim FileName = System.IO.Path.Combine(FileToDelete.DirectoryName, FileToDelete.FileName)
                    ' And evaluates both operands, so FileInUse also runs when the file no longer
                    ' exists, and it then returns False.
                    If File.Exists(FileName) = True And Not FileInUse(FileName) Then
                        File.Delete(FileName)
                        m_FilesDeleted += 1
                        ProgressBar.Value = m_FilesDeleted
                        Application.Current.DoEvents()
                    End If
                Catch ex As Exception
                    ' A failure on one file shows a message and the loop goes on to the next one.
                    MessageBox.Show(ex.Message, "Erreur de suppression", MessageBoxButton.OK, MessageBoxImage.Error)
                End Try
            Next

            StatusText = $"{m_FilesDeleted} Fichier(s) supprimé(s) sur {FilesToDelete.Count}"

        Catch ex As Exception
        End Try

        ' Restores the tabs and the status bar once the loop has finished.
        EnabledTab = True
        ProgressBar.Visibility = Visibility.Hidden
        StatusBarRight.Visibility = Visibility.Visible

    End Sub

    ''' <summary>
    ''' Treats a file as in use when it cannot be opened for read and write with no sharing. This
    ''' also covers read-only files and files without access, which SetCleaner therefore skips.
    ''' </summary>
    Private Function FileInUse(ByVal sFile As String) As Boolean

        Dim Result As Boolean = False

        If File.Exists(sFile) Then
            Try
                ' The stream is closed right away by Using, so the test holds no lock afterwards.
                Using f As Stream = New FileStream(sFile, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                End Using
            Catch ex As Exception
                ' L'accès a été refusé. Le fichier est verrouillé par un autre processus.
                Result = True
            End Try
        End If

        Return Result
    End Function

#End Region

#Region " Search Files & Directories "

    Private Function SearchDirectories() As List(Of String)

        ' Création de la liste
        Dim DirectoryToSearch As List(Of String)

        ' Recherche le dossier racine avec ou sans les sous-dossier.
        If IncludeSubFolder Then
            ' Enumerates every descendant folder and skips those that deny access. ToList finishes
            ' the whole walk before the result is returned.
            DirectoryToSearch = New List(Of String) From {StartPath}
            DirectoryToSearch.AddRange(Microsoft.IO.Directory.EnumerateDirectories(StartPath, "*", New EnumerationOptions With {
                                           .IgnoreInaccessible = True,
                                           .RecurseSubdirectories = True}).ToList())
        Else
            DirectoryToSearch = New List(Of String) From {StartPath}
        End If

        Return DirectoryToSearch

    End Function

    ''' <summary>
    ''' Builds the result list for the given folders and patterns, attaching an icon to each file
    ''' and dropping names in ItemsFileExclue.
    ''' </summary>
    Private Function SearchFilterFiles(Paths As List(Of String), Filters() As String) As ObservableCollection(Of FilesListItem)

        ' Retourne le résultat.
        Dim ItemList As New ObservableCollection(Of FilesListItem)
        Dim PreList As New List(Of String)

        Dim EnumOptions = New EnumerationOptions With {
                                .IgnoreInaccessible = True,
                                .RecurseSubdirectories = False
                                }
        ' Each pattern is applied to each folder without recursion, since Paths already holds the
        ' subfolders. A file that matches two patterns is listed twice; for example, "x.0001.rfa"
        ' matches both "*.rfa" and "*.00*.rfa".
        For Each item In Paths
            PreList.AddRange(Filters.SelectMany(Function(Filter) Microsoft.IO.Directory.EnumerateFiles(item, Filter, EnumOptions)).ToList())
        Next

        Dim ItemLW As FilesListItem

        If ItemsFileExclue.Length = 0 Then
            For Each item In PreList
                Dim oFileInfo As New FileInfo(item)
                Dim Icon As System.Drawing.Icon = Nothing
                Try
                    ' Icon extraction errors are swallowed, so the item is still listed, with a
                    ' Nothing icon.
                    Icon = System.Drawing.Icon.ExtractAssociatedIcon(oFileInfo.FullName)
                Catch ex As System.Exception
                End Try
                ItemLW = New FilesListItem(Icon, oFileInfo.Name, oFileInfo.DirectoryName, oFileInfo.LastWriteTime)
                ItemList.Add(ItemLW)
            Next
        Else
            For Each item In PreList
                Dim oFileInfo As New FileInfo(item)
                Dim Icon As System.Drawing.Icon = Nothing
                Try
                    ' If UNC path, then prepare folder icon construction
                    If (item.StartsWith("\\")) Then
                        ' Paths starting with "\\" get their icon from IconExtractor instead of
                        ' ExtractAssociatedIcon.
                        Icon = IconExtractor.ExtractFolderIconFromUNC(item, True)
                    Else
                        Icon = System.Drawing.Icon.ExtractAssociatedIcon(oFileInfo.FullName)
                    End If
                Catch ex As ArgumentException
                Catch ex As System.Exception
                End Try
                ItemLW = New FilesListItem(Icon, oFileInfo.Name, oFileInfo.DirectoryName, oFileInfo.LastWriteTime)
                ' The item is built before the exclusion test, then dropped if its bare file name
                ' is on the list.
                If Not IsFileExclude(ItemsFileExclue, oFileInfo.Name) Then
                    ItemList.Add(ItemLW)
                End If
            Next
        End If

        Return ItemList

    End Function

    Private Function IsFileExclude(FileExclusion As String(), FileName As String) As Boolean
        ' Enumerable.Contains compares exactly and with case, so an exclusion "A.rfa" does not
        ' drop "a.rfa".
        Return FileExclusion.Contains(FileName)
    End Function

    ''' <summary>
    ''' Recursively adds every subfolder of StartPath to DirectoryList. A drive root is walked even
    ''' when hidden, while any other hidden folder is skipped together with its whole subtree.
    ''' </summary>
    Private Sub GetDirectories(ByVal StartPath As String, ByRef DirectoryList As ArrayList)

        Const Attribute As FileAttributes = FileAttributes.Hidden

        Try
            Dim ActualDir As New DirectoryInfo(StartPath)
            'Ignore partition system
            If ActualDir.Parent Is Nothing Then
                ' Drive roots are the folders whose Parent is Nothing.
                Dim ScannedDirectories() As String = Microsoft.IO.Directory.GetDirectories(StartPath, "*.*", New EnumerationOptions)
                DirectoryList.AddRange(ScannedDirectories)
                For Each dir As String In ScannedDirectories
                    GetDirectories(dir, DirectoryList)
                Next
                'this dir is not in the attribute ignore list, so we can proceed
            ElseIf (ActualDir.Attributes And Attribute) <> Attribute Then
                Dim ScannedDirectories() As String = Microsoft.IO.Directory.GetDirectories(StartPath, "*.*", New EnumerationOptions)
                DirectoryList.AddRange(ScannedDirectories)
                For Each dir As String In ScannedDirectories
                    GetDirectories(dir, DirectoryList)
                Next
            End If
        Catch UaEx As UnauthorizedAccessException
        Catch PathEx As DirectoryNotFoundException
        Catch ex As System.Exception
        End Try

    End Sub

#End Region

#Region " Filter Helpers "

    Private Sub LwFoundFiles_SelectionChanged(sender As ListView, e As SelectionChangedEventArgs)

    End Sub

    ''' <summary>
    ''' Fills LwRegistredFileTypes.Items directly with the registered extensions that start with
    ''' Filter, or with all of them when Filter is empty. StartsWith here is case-sensitive.
    ''' </summary>
    Private Sub SetLwList(Filter As String)

        LwRegistredFileTypes.Items.Clear()
        LwRegistredFileTypes.IsEnabled = False

        Try
            For Each key In IconsInfo.Keys
                If Filter = String.Empty Then
                    Dim LwData As New LwViewData(GetLwImage(key.ToString()), key.ToString())
                    LwRegistredFileTypes.Items.Add(LwData)
                Else
                    If key.ToString().StartsWith(Filter) Then
                        Dim LwData As New LwViewData(GetLwImage(key.ToString()), key.ToString())
                        LwRegistredFileTypes.Items.Add(LwData)
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Erreur SetLwList", MessageBoxButton.OK, MessageBoxImage.Error)
        Finally
            ' Finally re-enables the list even when filling fails partway.
            LwRegistredFileTypes.IsEnabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Same selection rule as SetLwList, but it builds the Items list used as a bound source
    ''' instead of filling the control.
    ''' </summary>
    Private Sub SetLwItems(Filter As String)

        Items = New List(Of LwViewData)
        LwRegistredFileTypes.IsEnabled = False

        Try
            For Each key In IconsInfo.Keys
                If Filter = String.Empty Then
                    Dim LwData As New LwViewData(GetLwImage(key.ToString()), key.ToString())
                    Items.Add(LwData)
                Else
                    If key.ToString().StartsWith(Filter) Then
                        Dim LwData As New LwViewData(GetLwImage(key.ToString()), key.ToString())
                        Items.Add(LwData)
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Erreur SetLwList", MessageBoxButton.OK, MessageBoxImage.Error)
        Finally
            ' Sorting in Finally means a partly filled list is still ordered by name.
            Items.Sort(Function(x, y) String.Compare(x.Name, y.Name))
            LwRegistredFileTypes.IsEnabled = True
        End Try

    End Sub

    Private Sub BtnAddToList_Click(sender As Object, e As RoutedEventArgs)
        If LwRegistredFileTypes.SelectedItems.Count > 0 Then
            For Each itm As Object In LwRegistredFileTypes.SelectedItems
                Dim lwvd As LwViewData = DirectCast(itm, LwViewData)
                ' Duplicates are found by LwViewData's own equality, unlike BtnAddFilter, which
                ' compares names.
                If Not ItemsFilter.Contains(lwvd) Then ItemsFilter.Add(lwvd)
            Next
        End If
    End Sub

#End Region

    Private Sub LwRegistredFileTypes_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        ItemSelected = LwRegistredFileTypes.SelectedItems.Count
    End Sub

    ''' <summary>
    ''' With empty search text, every entry is shown. Otherwise the match is a case-insensitive
    ''' substring of Name, so "dw" keeps both ".dwg" and ".dwl".
    ''' </summary>
    Private Function UserFilter(item As Object) As Boolean
        Dim bResult As Boolean
        If String.IsNullOrEmpty(ChpLwToCleaner.Text) Then
            bResult = True
        Else
            bResult = (TryCast(item, LwViewData).Name.IndexOf(ChpLwToCleaner.Text, StringComparison.OrdinalIgnoreCase) >= 0)
        End If

        Return bResult
    End Function

    Private Sub ChpLwToCleaner_TextChanged(sender As Object, e As TextChangedEventArgs)
        ' Refreshing the view runs UserFilter again over every item.
        CollectionViewSource.GetDefaultView(Me.LwRegistredFileTypes.ItemsSource).Refresh()
    End Sub

#Region " Cleaner "

    Private Sub RemoveFilter_Click(sender As Object, e As RoutedEventArgs)
        ' Clearing the text raises TextChanged, which refreshes the view back to the full list.
        ChpLwToCleaner.Clear()
    End Sub

    ''' <summary>
    ''' Empties the pattern list and the LwToCleaner control, and leaves the control disabled.
    ''' </summary>
    Private Sub SetLwToCleaner(Filter As String)

        Me.ItemsFilter = New ObservableCollection(Of LwViewData)
        LwToCleaner.Items.Clear()
        LwToCleaner.IsEnabled = False

    End Sub

    Private Sub BtnRemoveFromList_Click(sender As Object, e As RoutedEventArgs)

        If LwToCleaner.SelectedItems.Count > 0 Then
            ' The selection is copied first, because removing items from ItemsFilter changes
            ' SelectedItems while it would be enumerated.
            Dim delItemList As List(Of LwViewData) = New List(Of LwViewData)
            For Each itm As Object In LwToCleaner.SelectedItems
                delItemList.Add(DirectCast(itm, LwViewData))
            Next
            For ctr As Integer = 0 To delItemList.Count - 1
                ItemsFilter.Remove(delItemList(ctr))
            Next
        End If

    End Sub

    Private Sub LwToCleaner_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        ItemFilterSelected = LwToCleaner.SelectedItems.Count
    End Sub

#End Region

#Region " Button Files "

    Private Sub BtnSelAll_Click(sender As Object, e As RoutedEventArgs)
        Me.LwListFiles.SelectAll()
    End Sub

    Private Sub BtnSelNone_Click(sender As Object, e As RoutedEventArgs)
        LwListFiles.SelectedItems.Clear()
    End Sub

    Private Sub BtnSelInverse_Click(sender As Object, e As RoutedEventArgs)
        ' The count handler is detached so that flipping each item does not recount, and the label
        ' is updated once at the end.
        RemoveHandler LwListFiles.SelectionChanged, AddressOf LwFoundFiles_SelectionChanged
        LwListFiles.Focus()

        Dim lvi As ListViewItem
        For Each item As FilesListItem In LwListFiles.Items
            ' ContainerFromItem returns Nothing for items whose row has not been generated, such
            ' as virtualized off-screen rows, so those keep their selection.
            lvi = TryCast(LwListFiles.ItemContainerGenerator.ContainerFromItem(item), ListViewItem)
            If lvi IsNot Nothing Then lvi.IsSelected = Not lvi.IsSelected
        Next

        ' Mise à jour du nombre d'éléments sélectionnés.
        Dim nbIsSelected = LwListFiles.SelectedItems.Count.ToString()
        NbSelected.Content = $"{nbIsSelected} Sélectionné(s) sur {LwListFiles.Items.Count.ToString()}"
        AddHandler LwListFiles.SelectionChanged, AddressOf LwFoundFiles_SelectionChanged

    End Sub

#End Region

    Private Sub ListViewItem_Click(sender As Object, e As MouseButtonEventArgs)
        RefreshStats()
    End Sub

    ''' <summary>
    ''' Counts the IsSelected flags on the FilesListItem objects, which can differ from the
    ''' ListView's own SelectedItems count.
    ''' </summary>
    Private Sub RefreshStats()
        ' Mise à jour du nombre d'éléments sélectionnés.
        Dim nbTotal = FoundFiles.Count
        Dim sNbTotal = nbTotal.ToString()
        Dim Counter As Integer = 0
        For Each itm As FilesListItem In FoundFiles
            If itm.IsSelected Then Counter += 1
        Next

        Dim sNbIsSelected = Counter.ToString()
        NbSelected.Content = ($"Obects IsSelected: {sNbIsSelected}|{sNbTotal}").ToString()
    End Sub

    Private Sub LwFoundFiles_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        ' Mise à jour du nombre d'éléments sélectionnés.
        Dim nbIsSelected = LwListFiles.SelectedItems.Count.ToString()
        NbSelected.Content = $"{nbIsSelected} Sélectionné(s) sur {LwListFiles.Items.Count.ToString()}"
    End Sub

#Region " Search Icon For Filter "

    Private Function GetLwImage(ByVal Item As String) As System.Drawing.Image

        ' Starts from the blank resource icon, which is returned as-is when no extension can be
        ' derived.
        Dim Result As System.Drawing.Image = Gravity.WPF.FilesCleaner.Resources.Resources.Blank.ToBitmap()
        ' Si l'item se trouve dans la liste des icones
        If Item.StartsWith("*.") Then Item = Item.Replace("*.", ".")
        Item = GetFilterExtention(Item)

        If String.IsNullOrEmpty(Item) = False Then
            ' The Hashtable indexer gives Nothing for an unknown key, and that case shows the
            ' generic filter icon.
            If IconsInfo(Item) IsNot Nothing Then
                Using Ico As System.Drawing.Icon = RegisteredFileType.ExtractIconFromFile(IconsInfo(Item).ToString(), False)
                    If Ico IsNot Nothing Then Result = Ico.ToBitmap()
                End Using
            Else
                Result = Gravity.WPF.FilesCleaner.Resources.Resources.Filter.ToBitmap
            End If
        End If

        Return Result

    End Function

    ''' <summary>
    ''' Derives the IconsInfo lookup key from a pattern. The text is split on dots with empty parts
    ''' dropped: one part keeps the text, turning "*.tmp" into ".tmp" and leaving ".tmp" or "tmp"
    ''' unchanged, while more than one part keeps the last, so "plot.log" becomes ".log".
    ''' </summary>
    Private Function GetFilterExtention(Filter As String) As String

        Dim Result As String = Filter
        If String.IsNullOrEmpty(Filter) = False Then
            Dim PartFilter() As String = Filter.Split({"."c}, StringSplitOptions.RemoveEmptyEntries)
            Select Case True
                Case PartFilter.Length = 1
                    If Filter.StartsWith("*.") Then
                        Result = Filter.Replace("*.", ".")
                    End If
                Case PartFilter.Length > 1
                    Result = "." & PartFilter(PartFilter.Length - 1)
            End Select
        End If

        Return Result

    End Function

#End Region

    Private Sub BtnChangeImage_Click(sender As Object, e As RoutedEventArgs) Handles BtnChangeImage.Click

        Dim OriginalImage As New BitmapImage(New Uri("/Images/FilterClear.png", UriKind.Relative))
        Dim AddFilterImage = Gravity.WPF.FilesCleaner.Resources.Resources.AddFilter
        ' Converts the AddFilter resource to a grayed image and shows it in GrayImage.
        GrayImage.Source = AddFilterImage.ToGrayedImage.ToImageSource

    End Sub

    ''' <summary>
    ''' Loads an application resource by URI and returns a grayed ImageSource of it, or Nothing when
    ''' no resource info comes back.
    ''' </summary>
    Public Shared Function GetTransparentGrayscale(ImageUri As Uri) As ImageSource
        Dim ResourceInfo = Application.GetResourceStream(ImageUri)
        Dim gray As ImageSource = Nothing
        If ResourceInfo IsNot Nothing Then
            ' Using disposes the resource stream as soon as ToGrayedSource returns.
            Using stream As Stream = ResourceInfo.Stream
                gray = stream.ToGrayedSource()
            End Using
        End If
        Return gray
    End Function

    Protected Sub NotifyPropertyChanged(propertyName As String)
        ' The name passed in must match the property name exactly, or bindings on that property
        ' will not update.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Sub Window_Activated(sender As Object, e As EventArgs)

    End Sub

End Class
End Namespace
