Option Compare Text

#Region " Imports "

Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Interop
Imports System.Windows.Media.Imaging

Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.Provider
Imports Gravity.WIN.Common.MRU

Imports Gravity.WPF.Families.Explorer.ImageExtention
Imports Gravity.WPF.Families.Explorer.DoEvents
Imports Gravity.WPF.Shared.Resources
Imports Gravity.WPF.UC.Controls

#End Region

Namespace Gravity.WPF.Families.Explorer
Partial Public Class MainWindow
    Implements INotifyPropertyChanged


#Region " Constructor "

    ''' <summary> Initializes a new instance of the <see cref="MainWindow"/> class. </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Set datacontext for binding
        DataContext = Me

        ' DataContext is already set, so the notifying properties assigned below update their
        ' bindings as they change. Any failure shows a message and leaves the window open with the
        ' remaining fields unset.
        Try

            ' Set directory location
            DirAssembly = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
            LocationImagesCategorie = "C:\ProgramData\Gravity\Common Datas\FamiliesExplorer\Images Categorie"


            ' Class initialisations
            DataFamilies = New ObservableCollection(Of ExternalFamilieItem)
            DataCategorie = New ObservableCollection(Of CategorieItem)
            ' The list starts with one entry, "*" with an empty Format.
            FilterFormatList = New ObservableCollection(Of FilterFormatItem) From {
            New FilterFormatItem With {.Description = "*", .Format = ""}
        }

            'Set MRU instance
            MruXmlListPath = New CsMruXmlListPath("MruFolderPath.xml")

            'Load MRU paths
            MruListPath = New ObservableCollection(Of String)(MruXmlListPath.MruList)

            'Load Categories List
            ObjXmlDatasCategorie = New LoadXmlDatasCategorie(String.Empty)

            'Load Categories Xml Files
            XmlCategoriesCollection = ObjXmlDatasCategorie.XmlCategoriesCollection

            ' Load datas
            ' ==========
            'Load datas for Categories
            DataCategorie = ObjXmlDatasCategorie.LoadDatas

            'Handle the Changed event 
            AddHandler DataCategorie.CollectionChanged, AddressOf CategorieCollectionChanged

        Catch ex As Exception
            MessageBox.Show($"Une erreur c'est produite lors de l'ouverture de l'explorateur de familles !.{vbCrLf}{vbCrLf}{ex.Message}",
                            "Constructor",
                            MessageBoxButton.OK, MessageBoxImage.Error)
        End Try

    End Sub

    ''' <summary> Load image from Gravity Shared forms Resources. </summary>
    ''' <param name="ImageName"> Name of the image. </param>
    ''' <returns> The <see cref="BitmapImage"/>. </returns>
    Private Function GetCategorieImage(ImageName As String) As BitmapImage

        'Default smile image
        Dim _BitmapSource As BitmapImage = Global.Gravity.WPF.Shared.Resources.Resources.Smile_N_32x32.ToBitmapImage
        ' The smile image is kept only when LocationImagesCategorie is empty. Otherwise the image
        ' is read from that folder, or from the assembly folder when that folder does not exist.
        If Not String.IsNullOrEmpty(LocationImagesCategorie) Then
            If Directory.Exists(LocationImagesCategorie) Then
                _BitmapSource = New BitmapImage(New Uri(Path.Combine(LocationImagesCategorie, ImageName)))

            Else
                _BitmapSource = New BitmapImage(New Uri(Path.Combine(DirAssembly, ImageName)))

            End If
        End If

        Return _BitmapSource

    End Function

#End Region

#Region " Private "

    ''' <summary> Window Event OnLoaded. </summary>
    ''' <param name="sender"> Source of the event. </param>
    ''' <param name="e">      Routed event information. </param>
    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)

        ' Update UI
        Application.Current.DoEvents()

        'Select first item for the Categories selector
        If CbPathFamilies.HasItems Then
            Dim Count = CbPathFamilies.Items.Count
            CbPathFamilies.SelectedIndex = 0
            Dim SelectedItem As String = CbPathFamilies.SelectedItem.ToString
        End If

        'Select first item for the Categories selector
        If ListCategories.HasItems Then
            Dim Count = ListCategories.Items.Count
            ListCategories.SelectedIndex = 0
            Dim SelectedItem As CategorieItem = ListCategories.SelectedItem
        End If


        'Select first item for the Categories selector
        If CbCategories.HasItems Then
            Dim Count = CbCategories.Items.Count
            ' IsInitialised is still False at this point, so the SelectionChanged handler of
            ' CbCategories skips reloading the category XML. The flag is set only at the end of
            ' this handler.
            CbCategories.SelectedIndex = 0
            Dim SelectedItem As String = CbCategories.SelectedItem.ToString
        End If

        ' Set ok messages
        StatusText = "Prêt..."

        ' Set ProgressBar percent
        ProgressBar.Value = 0

        ' Set flag
        IsInitialised = True

    End Sub

    ''' <summary> Update family file list. </summary>
    Private Sub UpdateFamilyFileList()

        ' Fallback folder listed when Categories mode has no selected category. It is also the one
        ' folder RemovePath refuses to drop.
        Dim _PathFamilies As String = "C:\ProgramData\Gravity"
        Select Case TypeList
            Case TypeListExplorer.Categories
                Dim SelectedItem As CategorieItem = CType(ListCategories.SelectedItem, CategorieItem)
                If Not SelectedItem Is Nothing Then
                    _PathFamilies = SelectedItem.RootFolder
                    CtrlListFamilies.IncludeSubFolder = SelectedItem.IncludeSubFolder
                End If

            Case TypeListExplorer.Folder
                ' Folder mode uses the selected path in CbPathFamilies when there is one.
                If CbPathFamilies.SelectedItem IsNot Nothing Then
                    _PathFamilies = CbPathFamilies.SelectedItem.ToString
                End If

        End Select


        'Set folder location
        CtrlListFamilies.PathFamilies = _PathFamilies

        'Update family list
        CtrlListFamilies.UpdateFamilyFileList()

    End Sub

    ''' <summary> Update family file list. </summary>
    ''' <param name="PathFamilies"> Full pathname of the families file. </param>
    Private Sub UpdateFamilyFileList(PathFamilies As String)

        'Set folder location
        CtrlListFamilies.PathFamilies = PathFamilies

        'Update family list
        CtrlListFamilies.UpdateFamilyFileList()

    End Sub

    ''' <summary> Update family file list. </summary>
    ''' <param name="PathFamilies">   Full pathname of the families file. </param>
    ''' <param name="IncludeSubFolder"> Include subfolder of the families location. </param>
    Private Sub UpdateFamilyFileList(PathFamilies As String, IncludeSubFolder As Boolean)

        'Set folder location
        CtrlListFamilies.PathFamilies = PathFamilies
        ' Unlike the one-argument overload, this one also sets IncludeSubFolder. The other keeps
        ' the current value, so its callers set the flag beforehand.
        CtrlListFamilies.IncludeSubFolder = IncludeSubFolder

        'Update family list
        CtrlListFamilies.UpdateFamilyFileList()

    End Sub

    ''' <summary> Categorie collection changed. </summary>
    ''' <param name="sender"> Source of the event. </param>
    ''' <param name="e">      Notify collection changed event information. </param>
    Private Sub CategorieCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)

        ' Every kind of change is treated alike. The only effect is the unsaved flag below, which
        ' BtnApply_click clears when SaveDatas returns True.
        Select Case e.Action
            Case NotifyCollectionChangedAction.Add
            Case NotifyCollectionChangedAction.Remove
            Case NotifyCollectionChangedAction.Replace
            Case NotifyCollectionChangedAction.Move

            Case NotifyCollectionChangedAction.Reset
        End Select

        ' Set collection changed flag
        CollectionChanged = True

    End Sub

#End Region

#Region " Properties "

    Private m_DataFamilies As ObservableCollection(Of ExternalFamilieItem)

    ''' <summary> Gets or sets the data families. </summary>
    ''' <value> The data families. </value>
    Public Property DataFamilies As ObservableCollection(Of ExternalFamilieItem)
        Get
            Return m_DataFamilies
        End Get
        Set(value As ObservableCollection(Of ExternalFamilieItem))
            m_DataFamilies = value
            NotifyPropertyChanged("DataFamilies")
        End Set
    End Property

    Private m_FilterFormatList As ObservableCollection(Of FilterFormatItem)

    ''' <summary> Gets or sets a list of filter formats. </summary>
    ''' <value> A list of filter formats. </value>
    Public Property FilterFormatList As ObservableCollection(Of FilterFormatItem)
        Get
            Return m_FilterFormatList
        End Get
        Set(value As ObservableCollection(Of FilterFormatItem))
            m_FilterFormatList = value
            NotifyPropertyChanged("FilterFormatList")
        End Set
    End Property

    Private m_CountFamilies As Integer

    ''' <summary> The number of families. </summary>
    Public Property CountFamilies As Integer
        Get
            Return m_CountFamilies
        End Get
        Set(value As Integer)
            m_CountFamilies = value
            NotifyPropertyChanged("CountFamilies")
        End Set
    End Property

    Private m_CountSymbol As Integer

    ''' <summary> The number of symbols in families. </summary>
    Public Property CountSymbol As Integer
        Get
            Return m_CountSymbol
        End Get
        Set(value As Integer)
            m_CountSymbol = value
            NotifyPropertyChanged("CountSymbol")
        End Set
    End Property

    Private m_ObjXmlDatasCategorie As LoadXmlDatasCategorie

    ''' <summary> Gets or sets the object xml datas categorie. </summary>
    ''' <value> The object xml datas categorie. </value>
    Public Property ObjXmlDatasCategorie As LoadXmlDatasCategorie
        Get
            Return m_ObjXmlDatasCategorie
        End Get
        Set(value As LoadXmlDatasCategorie)
            m_ObjXmlDatasCategorie = value
            NotifyPropertyChanged("ObjXmlDatasCategorie")
        End Set
    End Property

    Private m_DataCategorie As ObservableCollection(Of CategorieItem)

    ''' <summary> Gets or sets the data categorie. </summary>
    ''' <value> The data categorie. </value>
    Public Property DataCategorie As ObservableCollection(Of CategorieItem)
        Get
            Return m_DataCategorie
        End Get
        Set(value As ObservableCollection(Of CategorieItem))
            m_DataCategorie = value
            NotifyPropertyChanged("DataCategorie")
        End Set
    End Property

    Private m_XmlCategoriesCollection As ObservableCollection(Of String)

    ''' <summary> Gets or sets the xml categories collection. </summary>
    ''' <value> The xml categories collection. </value>
    Public Property XmlCategoriesCollection As ObservableCollection(Of String)
        Get
            Return m_XmlCategoriesCollection
        End Get
        Set(value As ObservableCollection(Of String))
            ' The setter raises no PropertyChanged, so the CbCategories binding does not see the
            ' collection being replaced. It sees only changes made inside the collection.
            m_XmlCategoriesCollection = value
        End Set
    End Property

    Private m_CollectionChanged As Boolean

    ''' <summary> Gets or sets a value indicating whether the collection changed. </summary>
    ''' <value> True if collection changed, false if not. </value>
    Public Property CollectionChanged As Boolean
        Get
            Return m_CollectionChanged
        End Get
        Set(value As Boolean)
            m_CollectionChanged = value
            NotifyPropertyChanged("CollectionChanged")
        End Set
    End Property

    Private m_PathsChanged As Boolean

    ''' <summary> Gets or sets the paths changed. </summary>
    ''' <value> The paths changed. </value>
    Public Property PathsChanged As Boolean
        Get
            Return m_PathsChanged
        End Get
        Set(value As Boolean)
            m_PathsChanged = value
            NotifyPropertyChanged("PathsChanged")
        End Set
    End Property

    Private m_MruListPath As ObservableCollection(Of String)

    ''' <summary> Gets or sets a list of MRU paths. </summary>
    ''' <value> A list of MRU paths. </value>
    Public Property MruListPath As ObservableCollection(Of String)
        Get
            Return m_MruListPath
        End Get
        Set(value As ObservableCollection(Of String))
            m_MruListPath = value
            NotifyPropertyChanged("MruListPath")
        End Set
    End Property

    Private m_MruXmlListPath As CsMruXmlListPath

    ''' <summary> Gets or sets the MRU xml list path. </summary>
    ''' <value> The MRU xml list path. </value>
    Public Property MruXmlListPath As CsMruXmlListPath
        Get
            Return m_MruXmlListPath
        End Get
        Set(value As CsMruXmlListPath)
            m_MruXmlListPath = value
            NotifyPropertyChanged("MruXmlListPath")
        End Set
    End Property

    Private m_IsInitialised As Boolean

    ''' <summary> Gets or sets the IsInitialised. </summary>
    ''' <value> True if is initialised, false if not. </value>
    Public Property IsInitialised As Boolean
        Get
            Return m_IsInitialised
        End Get
        Set(value As Boolean)
            m_IsInitialised = value
        End Set
    End Property

    Private m_TypeList As TypeListExplorer

    ''' <summary> Gets or sets the type list explorer. </summary>
    ''' <value> The type list explorer. </value>
    Public Property TypeList As TypeListExplorer
        Get
            Return m_TypeList
        End Get
        Set(value As TypeListExplorer)
            m_TypeList = value
            ' NotifyPropertyChanged also clears the filters and reloads the family list for this
            ' property once the window is loaded.
            NotifyPropertyChanged("TypeList")
        End Set
    End Property

    Private m_UsePathList As Boolean

    ''' <summary> Gets or sets a value indicating whether use path list. </summary>
    ''' <value> True if use path list, false if not. </value>
    Public Property UsePathList As Boolean
        Get
            Return m_UsePathList
        End Get
        Set(value As Boolean)
            m_UsePathList = value
        End Set
    End Property

    Private m_LocationImagesCategorie As String

    ''' <summary> Gets or sets the location images categorie. </summary>
    ''' <value> The location images categorie. </value>
    Public Property LocationImagesCategorie As String
        Get
            Return m_LocationImagesCategorie
        End Get
        Set(value As String)
            m_LocationImagesCategorie = value
        End Set
    End Property

    Private m_DirAssembly As String

    ''' <summary> Gets or sets the directory assembly. </summary>
    ''' <value> The directory assembly. </value>
    Public Property DirAssembly As String
        Get
            Return m_DirAssembly
        End Get
        Set(value As String)
            m_DirAssembly = value
        End Set
    End Property

    ''' <summary> List view. </summary>
    Public Property ItemsView As ICollectionView

    Private m_PathFamilies As String

    ''' <summary> Gets or sets the path families. </summary>
    ''' <value> The path families. </value>
    Public Property PathFamilies As String
        Get
            Return m_PathFamilies
        End Get
        Set(value As String)
            m_PathFamilies = value
            NotifyPropertyChanged("PathFamilies")
        End Set
    End Property

    Private m_StatusText As String

    ''' <summary> Information bar Status Left. </summary>
    ''' <value> The status text. </value>
    Public Property StatusText As String
        Get
            Return m_StatusText
        End Get
        Set(value As String)
            m_StatusText = value
            NotifyPropertyChanged("StatusText")
        End Set
    End Property

    Private m_StatusRight As String

    ''' <summary> Information bar Status Right. </summary>
    ''' <value> The status right. </value>
    Public Property StatusRight As String
        Get
            Return m_StatusRight
        End Get
        Set(value As String)
            m_StatusRight = value
            NotifyPropertyChanged("StatusRight")
        End Set
    End Property

#End Region

#Region " Events "

    ''' <summary> Textbox Filter TextChanged. </summary>
    ''' <param name="sender"> Source of the event. </param>
    ''' <param name="e">      Text changed event information. </param>
    Private Sub TextBoxFilter_TextChanged(sender As Object, e As TextChangedEventArgs)
        ItemsView.Refresh()
    End Sub

#End Region

#Region " Tab "

#Region " Explorateur "

#Region " Categories List "

#Region " TypeList "

    ''' <summary> Categories Selection Changed. </summary>
    ''' <param name="sender"> Source of the event. </param>
    ''' <param name="e">      Selection changed event information. </param>
    Private Sub Categories_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)

        ' Find wich control is have selection change event.
        Dim ControlItem = (TryCast(e.OriginalSource, Control))
        ' The event source must be a Control for its Name to be read.
        Dim ControlName As String = ControlItem.Name
        Dim SelectedItem As Object = Nothing

        ' Select Case True runs the first branch whose condition is True. CbPathFamilies and
        ' ListCategories share this handler, and each one acts only in its own mode.
        Select Case True

            Case TypeList = TypeListExplorer.Folder And
             ControlName = "CbPathFamilies"
                SelectedItem = CType(sender, ComboBox).SelectedItem
                If Not SelectedItem Is Nothing Then
                    PathFamilies = SelectedItem.ToString()

                    'Force IncludeSubFolder to false when select FolderList
                    CtrlListFamilies.IncludeSubFolder = False

                End If

            Case TypeList = TypeListExplorer.Categories And
                 ControlName = "ListCategories"
                SelectedItem = CType(sender, ListBox).SelectedItem
                If Not SelectedItem Is Nothing Then
                    ' Only RootFolder is used here, while EditListCategorie combines RootFolder
                    ' with SubFolder when it reloads.
                    PathFamilies = CType(SelectedItem, CategorieItem).RootFolder
                    CtrlListFamilies.IncludeSubFolder = CType(SelectedItem, CategorieItem).IncludeSubFolder
                End If

            ' Selection changes from the control that does not match the current mode land here.
            ' SelectedItem stays Nothing, so the family list is not reloaded.
            Case Else

        End Select

        'Update files list
        If IsLoaded AndAlso Not SelectedItem Is Nothing Then
            'Clear filters
            CtrlListFamilies.ClearFilters()

            'Update family list with new path
            UpdateFamilyFileList(PathFamilies)
        End If

    End Sub

#End Region

    ''' <summary> Categories Selection Changed. </summary>
    ''' <param name="sender"> Source of the event. </param>
    ''' <param name="e">      Selection changed event information. </param>
    Private Sub LstCategories_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)

        Dim CbCategorie As ComboBox = DirectCast(sender, ComboBox)

        ' Keeps the initial selections made during construction and in Window_Loaded from
        ' reloading the category XML.
        If IsInitialised Then

            ' The list file is "<selected value>.xml" in XmlPathFile. For example, selecting
            ' "Doors" reads Doors.xml there. A missing file leaves DataCategorie as it was.
            With ObjXmlDatasCategorie

                ' Update Xml file path
                .XmlFileName = $"{CbCategorie.SelectedValue.ToString}.xml"
                .XmlFullFileName = Path.Combine(.XmlPathFile, .XmlFileName)

                ' Check if file exist.
                If File.Exists(.XmlFullFileName) Then

                    'Load file
                    '=========
                    'Datas
                    DataCategorie = .LoadDatas

                    'Handle the Changed event 
                    AddHandler DataCategorie.CollectionChanged, AddressOf CategorieCollectionChanged

                    'Select first item for the Categories selector
                    If ListCategories.HasItems Then
                        Dim Count = ListCategories.Items.Count
                        ListCategories.SelectedIndex = 0
                        Dim SelectedItem As CategorieItem = CType(ListCategories.SelectedItem, CategorieItem)
                        PathFamilies = SelectedItem.RootFolder
                    End If

                End If

            End With

        End If

    End Sub

    ''' <summary> Listbox window Mouse Move. </summary>
    ''' <param name="sender"> Source of the event. </param>
    ''' <param name="e">       Mouse event information. </param>
    Private Sub ListBoxFamily_MouseMove(sender As Object, e As MouseEventArgs)

    End Sub

    ''' <summary> List Box Selection Changed. </summary>
    ''' <param name="sender"> Source of the event. </param>
    ''' <param name="e">      Selection changed event information. </param>
    Private Sub ListBoxFamily_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)

    End Sub

    ''' <summary> Move down in the listbox. </summary>
    ''' <param name="sender">  Source of the parameter. </param>
    ''' <param name="e">        Routed event information. </param>
    Private Sub MoveDown_Click(sender As Object, e As RoutedEventArgs)

        Dim NewIndex As Integer
        Dim index As Integer = ListCategories.SelectedIndex


        ' The last item, and -1 when nothing is selected, are both left unchanged.
        If index >= 0 AndAlso index < ListCategories.Items.Count - 1 Then

            NewIndex = index + 1
            ' ObservableCollection.Move takes (oldIndex, newIndex), so the item below moves up
            ' into the selected slot. Example: with index 2 selected, the item at 3 moves to 2 and
            ' the selected item ends at 3.
            DataCategorie.Move(NewIndex, index)

        End If

    End Sub

    ''' <summary> Move up in the listbox. </summary>
    ''' <param name="sender">  Source of the parameter. </param>
    ''' <param name="e">        Routed event information. </param>
    Private Sub MoveUp_Click(sender As Object, e As RoutedEventArgs)

        Dim NewIndex As Integer
        Dim index As Integer = ListCategories.SelectedIndex


        ' Excludes the first item and the -1 of no selection.
        If index > 0 Then

            NewIndex = index - 1
            ' Same swap upward. Example: with index 2 selected, the item at 1 moves to 2 and the
            ' selected item ends at 1.
            DataCategorie.Move(NewIndex, index)

        End If


    End Sub

#End Region

#End Region

#Region " Folder Paths List "

#Region " CRUD Folders "

    ''' <summary> Searches for the first find paths families click. </summary>
    ''' <param name="sender"> Source of the event. </param>
    ''' <param name="e">      Routed event information. </param>
    Private Sub BtnFindPathFamilies_Click(sender As Object, e As RoutedEventArgs)

        Dim Canceled As Boolean
        Try
            Dim DefaultPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            Dim FolderPath As String = FilesFolders.FileFolderWinUtils.FindPath(Canceled, "Recherche un dossier", DefaultPath)

            If FolderPath <> String.Empty And Not Canceled Then
                InsertPath(FolderPath)

                Application.Current.DoEvents()

            End If

        Catch ex As Exception
            Throw

        End Try

    End Sub

    ''' <summary> Inserts the path. </summary>
    ''' <param name="sPath"> A Path. </param>
    Private Sub InsertPath(sPath As String)
        ' IndexOf and Contains use the default, case-sensitive string equality and ignore Option
        ' Compare Text, so paths that differ only in case are kept as separate entries. A new path
        ' goes to the top and is selected. A known path is only selected, and the list order and
        ' MRU file stay as they are.
        If MruListPath.IndexOf(sPath) = -1 Then
            'Enter this value in the list
            If Not String.IsNullOrEmpty(sPath) AndAlso Not MruListPath.Contains(sPath) AndAlso Directory.Exists(sPath) Then
                MruListPath.Insert(0, sPath)
                ' Selecting the new path fires Categories_SelectionChanged, which reloads the
                ' families in Folder mode.
                CbPathFamilies.SelectedIndex = 0

                'Update Xml Files
                MruXmlListPath.SetMruList(MruListPath)

            End If

        Else

            'Select last added item
            CbPathFamilies.SelectedIndex = MruListPath.IndexOf(sPath)

        End If

    End Sub

    ''' <summary> Removes the path. </summary>
    ''' <param name="sPath"> A Path. </param>
    Private Sub RemovePath(sPath As String)
        If Not String.IsNullOrEmpty(sPath) AndAlso MruListPath.Contains(sPath) Then

            Dim Index As Integer = MruListPath.IndexOf(sPath)
            Dim Count As Integer = MruListPath.Count
            Dim NewIndex As Integer = 0

            ' Picks the neighbour to select before removal: the next item, or the previous one
            ' when the last item is removed. Example: in [A, B, C, D], removing B selects C, which
            ' ends at index 1, and removing D selects C at index 2. With a single item NewIndex is
            ' -1, which clears the selection.
            If Index + 1 = Count Then
                NewIndex = Index - 1
            Else
                NewIndex = Index + 1
            End If


            ' Under Option Compare Text this comparison ignores case, so the default folder is
            ' refused in any spelling.
            If Not sPath = "C:\ProgramData\Gravity" Then
                'Select last added item
                CbPathFamilies.SelectedIndex = NewIndex

                'Update Xml Files
                MruListPath.Remove(sPath)
                MruXmlListPath.SetMruList(MruListPath)

            Else
                MessageBox.Show("Vous ne pouvez pas supprimer le dossier par défaut !.", "Supprime un dossier", MessageBoxButton.OK, MessageBoxImage.Warning)
            End If

        End If
    End Sub

    ''' <summary> Button Open folder click. </summary>
    ''' <param name="sender"> Source of the event. </param>
    ''' <param name="e">      Routed event information. </param>
    Private Sub BtnOpenFolder_Click(sender As Object, e As RoutedEventArgs)

        ' Get list path 
        Dim SelectedPath As String = CbPathFamilies.SelectedItem.ToString

        ' Open folder 
        OpenFolder(SelectedPath)

    End Sub

    ''' <summary> Open folder. </summary>
    ''' <param name="FolderPath"> Full pathname of the folder file. </param>
    Private Sub OpenFolder(FolderPath As String)

        ' A missing folder only shows a warning, and explorer is not started.
        If Directory.Exists(FolderPath) Then
            Process.Start("explorer.exe", FolderPath)

        Else
            MessageBox.Show($"Le dossier {FolderPath} n'existe pas !.", "Ouvre un dossier", MessageBoxButton.OK, MessageBoxImage.Warning)

        End If

    End Sub

    ''' <summary> Button Refresh folder click. </summary>
    ''' <param name="sender"> Source of the event. </param>
    ''' <param name="e">      Routed event information. </param>
    Private Sub BtnRefreshFolder_Click(sender As Object, e As RoutedEventArgs)

        If IsLoaded AndAlso CbPathFamilies.SelectedItem IsNot Nothing Then
            'Refresh files list
            ' ==================
            ' Get list path 
            PathFamilies = CbPathFamilies.SelectedItem.ToString

            ' Update family list
            UpdateFamilyFileList(PathFamilies)

        End If


    End Sub

#End Region

#End Region

#Region " Categorie "

    ''' <summary> Button Refresh folder click. </summary>
    ''' <param name="sender"> Source of the event. </param>
    ''' <param name="e">      Routed event information. </param>
    Private Sub BtnRefreshCategories_Click(sender As Object, e As RoutedEventArgs)
        ' Update family list
        UpdateFamilyFileList(PathFamilies)
    End Sub

    ''' <summary> Btn open image categorie click. </summary>
    ''' <param name="sender"> Source of the event. </param>
    ''' <param name="e">      Routed event information. </param>
    Private Sub BtnOpenImageCategorie_Click(sender As Object, e As RoutedEventArgs)
        ' Same folder as the constructor assigns to LocationImagesCategorie, but written out here,
        ' so the two must be changed together.
        OpenFolder("C:\ProgramData\Gravity\Common Datas\FamiliesExplorer\Images Categorie")
    End Sub

    ''' <summary> Btn ok click. </summary>
    ''' <param name="sender"> Source of the event. </param>
    ''' <param name="e">      Routed event information. </param>
    Private Sub BtnOk_click(sender As Object, e As RoutedEventArgs)
        ' Close window
        Me.Close()
    End Sub

    ''' <summary> Btn apply click. </summary>
    ''' <param name="sender"> Source of the event. </param>
    ''' <param name="e">      Routed event information. </param>
    Private Sub BtnApply_click(sender As Object, e As RoutedEventArgs)
        ' Save changes
        CollectionChanged = Not ObjXmlDatasCategorie.SaveDatas(DataCategorie)
    End Sub

#End Region

#Region " Customers User Control Events "

    ''' <summary> List families status change. </summary>
    ''' <param name="sender"> Source of the event. </param>
    ''' <param name="e">       Routed event information. </param>
    Private Sub ListFamilies_StatusChange(sender As ExternalFamiliesList, e As RoutedEventArgs)
        StatusText = sender.Status
        Application.Current.DoEvents()

    End Sub

    ''' <summary> List families found families change. </summary>
    ''' <param name="sender"> Source of the event. </param>
    ''' <param name="e">       Routed event information. </param>
    Private Sub ListFamilies_FoundFamiliesChange(sender As ExternalFamiliesList, e As RoutedEventArgs)
        StatusRight = $"{sender.FilesCount} Fichier(s) trouvé(s)"
        Application.Current.DoEvents()


    End Sub

    ''' <summary> Ctrl list families drag and drop. </summary>
    ''' <param name="sender"> Source of the event. </param>
    ''' <param name="e">       Routed event information. </param>
    Private Sub CtrlListFamilies_DragAndDrop(sender As Object, e As RoutedEventArgs)

    End Sub

    ''' <summary> Ctrl list families selection changed. </summary>
    ''' <param name="sender"> Source of the event. </param>
    ''' <param name="e">      Routed event information. </param>
    Private Sub CtrlListFamilies_SelectionChanged(sender As Object, e As RoutedEventArgs)
        ' OriginalSource must be an ExternalFamilieItem, or CType throws.
        StatusText = $"{CType(e.OriginalSource, ExternalFamilieItem).FileName} Sélectionné"
        Application.Current.DoEvents()
    End Sub

#End Region



#End Region

#Region " Context Menu "

#Region " Menu Items "

    ''' <summary> Context menu Click. </summary>
    ''' <param name="sender"> Source of the event. </param>
    ''' <param name="e">       Routed event information. </param>
    Private Sub MenuItem_Click(sender As Object, e As RoutedEventArgs)

        ' Commands are chosen by the menu item's x:Name, and Option Compare Text makes the match
        ' case-insensitive.
        Dim SelectedItem As MenuItem = CType(sender, MenuItem)
        Dim SelectedItemName As String = SelectedItem.Name

        'Select command to do
        Select Case SelectedItemName

            Case "MnuEditList"
                ' Edit selected row
                EditListCategorie()

            Case "MnuNewList"
                NewListCategorie()

            Case "MnuDeleteList"
                DeleteListCategorie()

            Case "MnuOpenImages"
                OpenFolder(LocationImagesCategorie)

            Case Else
        End Select

    End Sub

    ''' <summary> Edit list categorie. </summary>
    Private Sub EditListCategorie()
        Dim SelectedItemBefore As CategorieItem = ListCategories.SelectedItem

        Dim Dialog As New DialogCategorie(SelectedItemBefore)
        Dialog.ShowDialog()

        If Dialog.DialogResult Then

            ' Edits the item at the selected index in place. The same object stays in
            ' DataCategorie, so ListCategories.Items.Refresh below is what redraws it.
            Dim SelectedItem As CategorieItem = DataCategorie(ListCategories.SelectedIndex)
            Dim ItemResult As CategorieItem = Dialog._Vm.CategorieItem

            If Dialog._Vm.DataChanged Then
                With SelectedItem
                    .Categorie = Dialog._Vm.Categorie
                    .Description = Dialog._Vm.Description
                    ' For example, Categorie "Doors" and Description "Interior" display as "Doors
                    ' : Interior".
                    .DisplayMember = $"{.Categorie} : {.Description}"
                    .RootFolder = Dialog._Vm.RootFolder
                    .SubFolder = Dialog._Vm.SubFolder
                    .IncludeSubFolder = Dialog._Vm.IncludeSubFolder
                    .ImageName = Dialog._Vm.ImageName
                    ' System.Drawing.Image.FromFile throws when the file is missing, so ImageName
                    ' must name a file in LocationImagesCategorie.
                    Using DrawingImage As System.Drawing.Image = System.Drawing.Image.FromFile(Path.Combine(LocationImagesCategorie, .ImageName))
                        .Image = DrawingImage.ToBitmapImage
                    End Using
                End With

                ' Editing an item in place raises no CollectionChanged on DataCategorie, so the
                ' unsaved flag is set here by hand.
                CollectionChanged = Dialog._Vm.DataChanged
                ' When paths changed, the reload uses RootFolder combined with SubFolder. For
                ' example, "D:\Lib" and "Doors" give "D:\Lib\Doors", and an empty SubFolder gives
                ' RootFolder alone.
                PathsChanged = Dialog._Vm.PathsChanged

                ' Force items refresh
                ListCategories.Items.Refresh()

                'Refresh families list if paths changed
                If PathsChanged Then
                    'Update family list with new path
                    UpdateFamilyFileList(Path.Combine(SelectedItem.RootFolder, SelectedItem.SubFolder), SelectedItem.IncludeSubFolder)
                End If

            End If

        End If

    End Sub

    ''' <summary> Creates a new list categorie. </summary>
    Private Sub NewListCategorie()

        ' New items take their image from the shared assembly resources, while edited items load
        ' theirs from LocationImagesCategorie on disk.
        Dim NewItem As New CategorieItem With {
            .Categorie = "New Categorie",
            .Description = "Description",
            .DisplayMember = $"{ .Categorie} : { .Description}",
            .RootFolder = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments),
            .SubFolder = "",
            .ImageName = "Smile_N 32x32.png",
            .Image = New BitmapImage(New Uri($"pack://application:,,,/Gravity.WPF.Shared;component/Images Categorie/{ .ImageName}"))
            }

        'Insert new item
        DataCategorie.Add(NewItem)

    End Sub

    ''' <summary> Delete list categorie. </summary>
    Private Sub DeleteListCategorie()
        ' Moving the selection to index 0 fires Categories_SelectionChanged, which in Categories
        ' mode reloads the family list for the first category before the removal. With no
        ' selection SelectedItem is Nothing and Remove changes nothing.
        Dim SelectedItem As CategorieItem = ListCategories.SelectedItem

        'Set selection to first row to avoid error index
        ListCategories.SelectedIndex = 0

        'Delete selected item
        '======================
        DataCategorie.Remove(SelectedItem)

    End Sub

    ''' <summary> Ctx categorie click. </summary>
    ''' <param name="sender"> Source of the event. </param>
    ''' <param name="e">      Routed event information. </param>
    Private Sub CtxCategorie_Click(sender As Object, e As RoutedEventArgs)

        Dim MenuItem As MenuItem = CType(sender, MenuItem)
        ' Read for every command, so CbCategories needs a selection even when a new list is
        ' created.
        Dim SelectedItem As String = CbCategories.SelectedItem.ToString
        Dim SelectedItemName As String = MenuItem.Name

        Select Case SelectedItemName

            Case "CtxNewListCategorie"
                Dim Dialog As New DialogListCategorie("")
                Dialog.ShowDialog()

                If Dialog.DialogResult Then
                    Dim NewItem As String = Dialog._Vm.CategorieName
                    ' The name is added to the selector only when its XML file could be created,
                    ' so a failed creation leaves the selector unchanged.
                    If Dialog._Vm.DataChanged Then
                        ' Try to create a new xml file
                        If ObjXmlDatasCategorie.NewXmlCategorieFile(NewItem) Then
                            'Update
                            XmlCategoriesCollection.Add(NewItem)
                        End If
                    End If

                End If


            ' Resetting CbCategories to index 0 runs LstCategories_SelectionChanged, which loads
            ' the first list's XML into DataCategorie. The name leaves XmlCategoriesCollection
            ' only when the XML file was deleted.
            Case "CtxDeleteListCategorie"
                ' Try to delete the xml file
                If ObjXmlDatasCategorie.DelXmlCategorieFile(SelectedItem) Then
                    'Set selected index to 0 to avoid no item selected
                    CbCategories.SelectedIndex = 0
                    'Update
                    XmlCategoriesCollection.Remove(SelectedItem)
                End If

            Case "CtxOpenFolderCategorie"
                OpenFolder(ObjXmlDatasCategorie.XmlPathFile)

            Case Else
        End Select

    End Sub

    ''' <summary> Ctx paths click. </summary>
    ''' <param name="sender"> Source of the event. </param>
    ''' <param name="e">      Routed event information. </param>
    Private Sub CtxPaths_Click(sender As Object, e As RoutedEventArgs)

        Dim MenuItem As MenuItem = CType(sender, MenuItem)
        Dim SelectedItem As String = CbPathFamilies.SelectedItem.ToString
        Dim SelectedItemName As String = MenuItem.Name

        Select Case SelectedItemName
            Case "CtxDeleteListPath"
                RemovePath(SelectedItem)

            Case "CtxOpenFolderPath"
                OpenFolder("C:\ProgramData\Gravity\Common Datas\FamiliesExplorer\MRU")

            Case Else
        End Select

    End Sub

#End Region

#End Region

#Region " RadioButton ActionPaths "

    ''' <summary> A radio button type list click. </summary>
    ''' <param name="sender"> Source of the event. </param>
    ''' <param name="e">      Routed event information. </param>
    Private Sub RbTypeList_Click(sender As Object, e As RoutedEventArgs)
        Dim Rb As RadioButton = CType(sender, RadioButton)
        Select Case Rb.Name
            Case "RbFolder"
                ' The TypeList setter already clears the filters and reloads the family list
                ' once the window is loaded, so the call below loads the list a second time. The
                ' setter has no equality check, so clicking the button that is already checked
                ' also reloads.
                TypeList = TypeListExplorer.Folder

            Case "RbCategory"
                TypeList = TypeListExplorer.Categories

            ' Any other button name falls back to Categories.
            Case Else
                TypeList = TypeListExplorer.Categories

        End Select

        'Update files list
        UpdateFamilyFileList()

    End Sub

#End Region

#Region " INotifyPropertyChanged "

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub NotifyPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        ' Only TypeList has a side effect. Before the window is loaded it just raises the event.
        If propertyName = "TypeList" Then
            If IsLoaded Then
                'Clear filters
                CtrlListFamilies.ClearFilters()
                'Update for the new path category
                UpdateFamilyFileList()
            End If
        End If
    End Sub

#End Region

#Region " Enumeration "

    ''' <summary> Values that represent TypeListExplorer. </summary>
    Public Enum TypeListExplorer
        ''' <summary>
        ''' Categories is 0, the default of m_TypeList, which matches RbCategory being checked in
        ''' XAML.
        ''' </summary>
        Categories
        Folder
    End Enum

#End Region


End Class

End Namespace
