' Runs a modeless Revit window, kept as one shared instance by GetWPFWindow. It lists the
' document's loaded family types, filtered by built-in category and searchable by property, beside
' family files scanned from a recent-folder list or an XML category list. Dragging a type gives
' Revit its ElementId and a drop handler, and dragging a file gives Revit its full path.
' Assignments to TypeList, PathFamilies and SearchText drive reloads through
' NotifyPropertyChanged: TypeList re-reads the active selector, which sets PathFamilies and
' rescans the file control once the window is loaded. Window_Loaded sets IsInitialised last, and
' that flag gates category-file reloads. Option Compare Text makes =, <> and Select Case on
' strings case-insensitive.
Option Compare Text
Imports System.Windows.Interop
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports System.Reflection
Imports Gravity.WPF
Imports Gravity.WPF.Families.Explorer
Imports Gravity.WIN.Common.RegistreUtils
Imports System.Drawing
Imports Gravity.WIN.Common.MRU
Imports System.Windows.Media.Imaging
Imports Microsoft.IO
Imports Gravity.WIN.Common.Provider
Imports Gravity.WIN.Common.FilesFolders
Imports Gravity.WPF.UC.Controls
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Threading
Imports Gravity.WPF.UI.Controls
Imports System.Collections

''' <summary>
''' Interaction logic for FamilyDragAndDropWPF.xaml
''' </summary>
Public Class FamilyDragAndDropWPF
    Inherits System.Windows.Window
    Implements INotifyPropertyChanged

#Region "Constructor"

    ''' <summary>
    ''' InitializeComponent must run first because InitAdvancedFilter configures SearchTextBox.
    ''' InitAdvancedFilter also creates ItemsViewSymbols before it assigns SearchText, and that
    ''' assignment refreshes the view. Setting DataContext to the window makes XAML bindings resolve
    ''' against the public properties below.
    ''' </summary>
    Public Sub New(ByVal Doc As Autodesk.Revit.DB.Document)

        ' Cet appel est requis par le concepteur.
        Me.InitializeComponent()

        'specify the DataContext for binding
        Me.DataContext = Me

        'Le document Revit
        Me.Document = Doc
        'Get value of Registry
        GetRegValues()
        'Repertoire des Assemblies
        Me.DirAssembly = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
        'Get default Folder
        Me.DefaultFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

        'Contexte Menu
        Me.MruXmlListPath = New CsMruXmlListPath("MruFolderPath.xml")
        ' The recent-folder list is copied into an ObservableCollection so the combo reacts to
        ' Insert and Remove. InsertPath and RemovePath write each change back to the XML store
        ' through SetMruList.
        Me.MruListPath = New ObservableCollection(Of String)(MruXmlListPath.MruList)

        ' DataCategorie starts as an empty collection so bindings have a target during
        ' construction. It is replaced a few steps later by the list loaded from the category XML.
        Me.DataFamilies = New ObservableCollection(Of ExternalFamilieItem)
        Me.DataCategorie = New ObservableCollection(Of CategorieItem)
        Me.ObjBuiltInCategoryUtils = New BuiltInCategoryUtils
        Me.DataBuiltInCategory = ObjBuiltInCategoryUtils.CollectionBuiltInCategory
        ' The attached handler only switches on the change action. It throws for an action outside
        ' the five known ones and does nothing for the others.
        AddHandler DataBuiltInCategory.CollectionChanged, AddressOf Me.NotifyCollectionChanged

        'Init 
        InitAdvancedFilter()

        'la source de données category
        ObjXmlDatasCategorie = New LoadXmlDatasCategorie(String.Empty)
        ' XmlCategoriesCollection holds the names of the available category XML files.
        ' DataCategorie holds the entries of the current file.
        XmlCategoriesCollection = ObjXmlDatasCategorie.XmlCategoriesCollection
        DataCategorie = ObjXmlDatasCategorie.LoadDatas
        ' Any change to DataCategorie, including Move, marks CollectionChanged as True until
        ' BtnApply_click saves. The handler must be attached again whenever DataCategorie is
        ' replaced by a new collection.
        AddHandler DataCategorie.CollectionChanged, AddressOf Me.Categorie_CollectionChanged

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' DoEvents lets pending dispatcher work of higher priority than Background, such as data
    ''' binding, complete before the code checks whether the lists already contain items.
    ''' </summary>
    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)

        'Perform all events
        Me.DoEvents()

        'Set the first value of each control
        If Me.CbPathFamilies.HasItems Then
            Dim nCount As Integer
            nCount = CbPathFamilies.Items.Count
            ' Selecting the first recent folder gives the combo a current path. Buttons such as
            ' refresh and open read that path straight from SelectedItem.
            CbPathFamilies.SelectedIndex = 0
            Dim DisplayPaths As String = CbPathFamilies.SelectedItem.ToString
        End If

        If Me.ListCategories.HasItems Then
            Dim nCount As Integer
            nCount = ListCategories.Items.Count
            ' Selecting the first category entry gives ListCategories a current item.
            ' UpdateTypeList reads that item when the mode switches to Categories.
            ListCategories.SelectedIndex = 0
            Dim ObjCatItem As CategorieItem = ListCategories.SelectedItem
        End If


        If Me.CbCategories.HasItems Then
            Dim nCount As Integer
            nCount = CbCategories.Items.Count
            ' LstCategories_SelectionChanged ignores selections while IsInitialised is still
            ' False. This first selection therefore does not reload the category XML the
            ' constructor already loaded.
            CbCategories.SelectedIndex = 0
            Dim DisplayCat As String
            DisplayCat = CbCategories.SelectedItem.ToString
        End If

        'Init Symbols
        UpdateSymbols()

        'Status
        Me.StatusText = "Prêt..."
        Me.ProgressBar.Value = 0

        'Init Init terminé
        IsInitialised = True

    End Sub

    ''' <summary>
    ''' Pushes the given path and the window's current IncludeSubFolder flag into the file list
    ''' control, then asks the control to rescan. NotifyPropertyChanged calls this for every
    ''' PathFamilies change after load.
    ''' </summary>
    Private Sub UpdateFamilyFileList(ByVal PathFamilies As String)


        With Me.CtrlListFamilies
            .PathFamilies = PathFamilies
            .IncludeSubFolder = Me.IncludeSubFolder
            .UpdateFamilyFileList()
        End With

    End Sub

    ''' <summary>
    ''' This overload takes the subfolder flag explicitly. Callers use it when the flag comes from
    ''' the checkbox or from an edited category, rather than from the window property.
    ''' </summary>
    Private Sub UpdateFamilyFileList(ByVal PathFamilies As String, ByVal IncludeSubFolder As Boolean)

        With Me.CtrlListFamilies
            .IncludeSubFolder = IncludeSubFolder
            .PathFamilies = PathFamilies
            .UpdateFamilyFileList()
        End With

    End Sub

    ''' <summary>
    ''' Runs whenever TypeList changes. In Categories mode it takes the root folder and subfolder
    ''' flag of the selected CategorieItem; in Folder mode it takes the combo path and turns
    ''' subfolders off. The PathFamilies setter notifies only on a different string, so a rescan
    ''' follows only when the path itself changes.
    ''' </summary>
    Private Sub UpdateTypeList()

        Dim ObjOut As Object = Nothing

        Select Case Me.TypeList
            Case TypeListExplorer.Categories
                ObjOut = Me.ListCategories.SelectedItem
                If Not ObjOut Is Nothing Then
                    Me.IncludeSubFolder = CType(ObjOut, CategorieItem).IncludeSubFolder
                    Me.PathFamilies = CType(ObjOut, CategorieItem).RootFolder
                End If
            Case TypeListExplorer.Folder
                ObjOut = Me.CbPathFamilies.SelectedItem
                If Not CbPathFamilies.SelectedItem Is Nothing Then
                    Me.IncludeSubFolder = False
                    Me.PathFamilies = ObjOut.ToString
                End If
        End Select


    End Sub

    ''' <summary>
    ''' Creates a fresh DataSymbols and its default view, then resets SearchText. That reset
    ''' refreshes the view, so the view must exist before it.
    ''' </summary>
    Private Sub InitAdvancedFilter()

        Me.DataSymbols = New ObservableCollection(Of SymbolFamilieItem)
        ItemsViewSymbols = CollectionViewSource.GetDefaultView(Me.DataSymbols)
        Me.SearchText = String.Empty

        ' Each section name is looked up by reflection in GetPropertyValue. Under Option Compare
        ' Text the name only has to match a SymbolFamilieItem property up to case, so
        ' "Manufacturer" matches ManuFacturer.
        Dim sections As New List(Of String)
        sections.Add("SymbolName")
        sections.Add("FamilyName")
        sections.Add("Manufacturer")
        sections.Add("Model")
        sections.Add("Description")

        Me.SearchTextBox.SectionsList = sections
        Me.SearchTextBox.SectionsStyle = AdvancedSearchTextBox.SectionsStyles.Underline
        ' The filter predicate is installed only when the search box raises OnSearch. Until the
        ' first search, the view shows every symbol.
        AddHandler SearchTextBox.OnSearch, AddressOf Filter_OnSearch
    End Sub


    Private Sub Filter_TextChanged(sender As Object, e As TextChangedEventArgs)
        ' Re-applies whatever predicate is currently set on the symbol view to the current items.
        Me.ItemsViewSymbols.Refresh()
    End Sub

    Private Sub Filter_OnSearch(sender As Object, e As RoutedEventArgs)

        Dim SearchArgs As SearchEventArgs = TryCast(e, SearchEventArgs)

        Dim str As String = vbCrLf & "Section(s): "

        For Each Txt As String In SearchArgs.Sections
            str += Txt & "; "
        Next
        Dim SearchTxt As String = String.Empty

        For Each Txt As String In SearchArgs.Sections
            Dim TxtDisplay As String = Txt
        Next

        ' The lambda captures this search's SearchArgs. Later refreshes triggered by SearchText
        ' changes keep filtering on these sections until the next OnSearch replaces the predicate.
        ' An empty SearchText lets every item through.
        Me.ItemsViewSymbols.Filter = New Predicate(Of Object)(
            Function(ByVal item As Object) As Boolean
                Dim ret As Boolean = False
                Dim SymbolItem As SymbolFamilieItem = TryCast(item, SymbolFamilieItem)

                If (String.IsNullOrEmpty(Me.SearchText)) Then
                    ret = True
                Else
                    ret = Me.PredicatFilter(SymbolItem, SearchArgs)
                End If

                Return ret

            End Function
        )

    End Sub

    ''' <summary>
    ''' Returns True at the first section whose value contains the trimmed, lowered search text, and
    ''' skips sections whose value is Nothing. For example, with search " vanne " and sections
    ''' FamilyName and Model, FamilyName "Vanne papillon" matches and Model is never read. No
    ''' sections gives False.
    ''' </summary>
    Private Function PredicatFilter(ByVal iData As SymbolFamilieItem, ByVal SearchArgs As SearchEventArgs) As Boolean
        For Each Txt As String In SearchArgs.Sections
            Dim ObjOut As Object = GetPropertyValue(iData, Txt)
            ' The property value and the trimmed search text are both lowered, since
            ' String.Contains compares case-sensitively.
            If Not ObjOut Is Nothing AndAlso ObjOut.ToString().ToLower().Contains(Me.SearchText.Trim.ToLower()) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Finds the public property whose name equals propertyName, which is case-insensitive under
    ''' Option Compare Text. It then reads that property from iData. Single throws
    ''' InvalidOperationException when no property matches or when more than one does.
    ''' </summary>
    Public Function GetPropertyValue(ByVal iData As Object, ByVal propertyName As String) As Object

        Dim oType As Type = iData.GetType

        Return oType.GetProperties _
                        .Where(Function(pi) pi.Name = propertyName) _
                        .Single _
                        .GetValue(iData)

    End Function

    Private Sub AdvancedSearchTextBox_Changed(ByVal sender As Object, ByVal e As TextChangedEventArgs)
        Dim ObjSearchText As AdvancedSearchTextBox = CType(sender, AdvancedSearchTextBox)
        ' Assigning SearchText refreshes ItemsViewSymbols through NotifyPropertyChanged, so each
        ' keystroke re-filters with the current predicate.
        SearchText = ObjSearchText.Text
    End Sub


    Private Sub SearchTextBox_Changed(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim ObjSearchText As StandardSearchTextBox = CType(sender, StandardSearchTextBox)
        ' This is the same path as the advanced box: the text goes into SearchText, which
        ' refreshes the view.
        SearchText = ObjSearchText.Text
    End Sub

    ''' <summary>
    ''' An alternative setup that filters on FamilyName only, with a predicate fixed at creation. As
    ''' in InitAdvancedFilter, the view is created before SearchText is reset. FilterSymbols starts
    ''' with a single item whose SymbolName is empty.
    ''' </summary>
    Private Sub InitStandardFilter()
        Me.DataSymbols = New ObservableCollection(Of SymbolFamilieItem)
        Me.FilterSymbols = New ObservableCollection(Of SymbolFamilieItem) From {
            New SymbolFamilieItem() With {.SymbolName = ""}
        }

        Me.ItemsViewSymbols = CollectionViewSource.GetDefaultView(Me.DataSymbols)
        Me.SearchText = String.Empty
        Me.ItemsViewSymbols.Filter = New Predicate(Of Object)(AddressOf Me.SymbolsFilter)
    End Sub

    ''' <summary>
    ''' Items that are not SymbolFamilieItem, or that have no FamilyName, are always hidden, even
    ''' when the search is empty. Otherwise an item passes when the search is empty, or when its
    ''' lowered FamilyName contains the trimmed, lowered text. For example, "  TE " matches "Te
    ''' egal".
    ''' </summary>
    Private Function SymbolsFilter(ByVal Item As Object) As Boolean
        Dim ret As Boolean = False

        Dim iSymbol As SymbolFamilieItem = TryCast(Item, SymbolFamilieItem)
        If iSymbol IsNot Nothing Then
            If iSymbol.FamilyName Is Nothing Then
                Return ret
            Else
                If String.IsNullOrEmpty(Me.SearchText) Then
                    ret = True
                Else
                    ' FamilyName is lowered, and the search text is trimmed and lowered.
                    ret = iSymbol.FamilyName.ToLower().Contains(Me.SearchText.Trim.ToLower())
                End If
            End If
        End If

        Return ret
    End Function

#End Region

#Region "Public Properties"

    ' Property SearchText (used for symbols)
    Public Property SearchText As String
        Get
            Return Me.m_SearchText
        End Get
        Set(ByVal value As String)
            Me.m_SearchText = value
            ' The setter notifies on every assignment, even when the value is unchanged. Each
            ' assignment therefore refreshes the symbol view.
            NotifyPropertyChanged("SearchText")
        End Set
    End Property
    Private m_SearchText As String

    ''' <summary>
    ''' ItemsViewSymbols is the default view over DataSymbols. Replacing DataSymbols without
    ''' recreating this view leaves the view on the old collection, which is why both Init methods
    ''' assign the two together.
    ''' </summary>
    Public Property ItemsViewSymbols As ICollectionView

    ' Property family Symbols
    Public Property DataSymbols As ObservableCollection(Of SymbolFamilieItem)
        Get
            Return Me.m_DataSymbols
        End Get
        Set(ByVal value As ObservableCollection(Of SymbolFamilieItem))
            ' DataSymbols raises PropertyChanged for bindings but does not rebuild
            ' ItemsViewSymbols.
            Me.m_DataSymbols = value
            NotifyPropertyChanged("DataSymbols")
        End Set
    End Property
    Private m_DataSymbols As ObservableCollection(Of SymbolFamilieItem)

    ' Property Symbols Filter
    Public Property FilterSymbols As ObservableCollection(Of SymbolFamilieItem)
        Get
            Return Me.m_FilterSymbols
        End Get
        Set(ByVal value As ObservableCollection(Of SymbolFamilieItem))
            Me.m_FilterSymbols = value
            NotifyPropertyChanged("FilterSymbols")
        End Set
    End Property
    Private m_FilterSymbols As ObservableCollection(Of SymbolFamilieItem)

    'Class Load datas Category
    Public Property ObjXmlDatasCategorie As LoadXmlDatasCategorie
        Get
            Return Me.m_ObjXmlDatasCategorie
        End Get
        Set(ByVal value As LoadXmlDatasCategorie)
            Me.m_ObjXmlDatasCategorie = value
            NotifyPropertyChanged("ObjXmlDatasCategorie")
        End Set
    End Property
    Private m_ObjXmlDatasCategorie As LoadXmlDatasCategorie

    'Datas Families
    Public Property DataFamilies As ObservableCollection(Of ExternalFamilieItem)
        Get
            Return Me.m_DataFamilies
        End Get
        Set(ByVal value As ObservableCollection(Of ExternalFamilieItem))
            Me.m_DataFamilies = value
            NotifyPropertyChanged("DataFamilies")
        End Set
    End Property
    Private m_DataFamilies As ObservableCollection(Of ExternalFamilieItem)

    'Datas Categorie
    Public Property DataCategorie As ObservableCollection(Of CategorieItem)
        Get
            Return Me.m_DataCategorie
        End Get
        Set(ByVal value As ObservableCollection(Of CategorieItem))
            Me.m_DataCategorie = value
            NotifyPropertyChanged("DataCategorie")
        End Set
    End Property
    Private m_DataCategorie As ObservableCollection(Of CategorieItem)

    Public Property XmlCategoriesCollection As ObservableCollection(Of String)
        Get
            Return m_XmlCategoriesCollection
        End Get
        Set(value As ObservableCollection(Of String))
            ' Unlike the other properties, this setter raises no PropertyChanged. Bindings see
            ' only the in-place Add and Remove made by the category context menu.
            m_XmlCategoriesCollection = value
        End Set
    End Property
    Private m_XmlCategoriesCollection As ObservableCollection(Of String)

    Public Property CountFamilies As Integer
        Get
            Return Me.m_CountFamilies
        End Get
        Set(value As Integer)
            Me.m_CountFamilies = value
            Me.NotifyPropertyChanged("CountFamilies")
        End Set
    End Property
    Private m_CountFamilies As Integer

    Public Property CountSymbol As Integer
        Get
            Return Me.m_CountSymbol
        End Get
        Set(value As Integer)
            Me.m_CountSymbol = value
            Me.NotifyPropertyChanged("CountSymbol")
        End Set
    End Property
    Private m_CountSymbol As Integer

    Public Property CollectionChanged As Boolean
        Get
            Return Me.m_CollectionChanged
        End Get
        Set(value As Boolean)
            ' CollectionChanged is set True by any category list change or edit. BtnApply_click
            ' resets it to False only when SaveDatas reports success.
            Me.m_CollectionChanged = value
            NotifyPropertyChanged("CollectionChanged")
        End Set
    End Property
    Private m_CollectionChanged As Boolean

    Public Property BuiltInCategoryChanged As Boolean
        Get
            Return Me.m_BuiltInCategoryChanged
        End Get
        Set(value As Boolean)
            ' BuiltInCategoryChanged is set True by BuiltInCategoryCollection_CollectionChanged,
            ' and nothing in this window sets it back to False.
            Me.m_BuiltInCategoryChanged = value
            NotifyPropertyChanged("BuiltInCategoryChanged")
        End Set
    End Property
    Private m_BuiltInCategoryChanged As Boolean

    Public Property ObjBuiltInCategoryUtils As BuiltInCategoryUtils
        Get
            Return Me.m_ObjBuiltInCategoryUtils
        End Get
        Set(ByVal value As BuiltInCategoryUtils)
            Me.m_ObjBuiltInCategoryUtils = value
            NotifyPropertyChanged("ObjBuiltInCategoryUtils")
        End Set
    End Property
    Private m_ObjBuiltInCategoryUtils As BuiltInCategoryUtils

    Public Property DataBuiltInCategory As ObservableCollection(Of BuiltInCategoryItem)
        Get
            Return Me.m_DataBuiltInCategory
        End Get
        Set(ByVal value As ObservableCollection(Of BuiltInCategoryItem))
            Me.m_DataBuiltInCategory = value
            NotifyPropertyChanged("DataBuiltInCategory")
        End Set
    End Property
    Private m_DataBuiltInCategory As ObservableCollection(Of BuiltInCategoryItem)

    ' inLineStyle for Visibility of header Datatemplate on Advanced template
    Public Property InLineStyle As Boolean
        Get
            Return Me.m_InLineStyle
        End Get
        Set(value As Boolean)
            Me.m_InLineStyle = value
            NotifyPropertyChanged("InLineStyle")
        End Set
    End Property
    Private m_InLineStyle As Boolean

    Public Property IsInitialised As Boolean
        Get
            Return Me.m_IsInitialised
        End Get
        Set(value As Boolean)
            ' The setter raises no notification. IsInitialised is read only as a guard in
            ' LstCategories_SelectionChanged.
            Me.m_IsInitialised = value
        End Set
    End Property
    Private m_IsInitialised As Boolean

    'Folder or Categorie
    Public Property TypeList As TypeListExplorer
        Get
            Return Me.m_TypeList
        End Get
        Set(value As TypeListExplorer)
            ' The setter notifies only on a real change, so clicking the radio button of the mode
            ' already active does not re-run UpdateTypeList.
            If value <> Me.m_TypeList Then
                Me.m_TypeList = value
                NotifyPropertyChanged("TypeList")
            End If
        End Set
    End Property
    Private m_TypeList As TypeListExplorer

    Public Property UsePathList As Boolean
        Get
            Return Me.m_UsePathList
        End Get
        Set(value As Boolean)
            Me.m_UsePathList = value
        End Set
    End Property
    Private m_UsePathList As Boolean

    'Paths Changed
    Public Property PathsChanged As Boolean
        Get
            Return Me.m_PathsChanged
        End Get
        Set(value As Boolean)
            Me.m_PathsChanged = value
            NotifyPropertyChanged("PathsChanged")
        End Set
    End Property
    Private m_PathsChanged As Boolean

    'Document Revit
    Public Property Document As Autodesk.Revit.DB.Document
        Get
            Return Me.m_document
        End Get
        Set(value As Autodesk.Revit.DB.Document)
            Me.m_document = value
        End Set
    End Property
    Private m_document As Autodesk.Revit.DB.Document

    'Symbols list in symbol mode
    Public Property ItemsSymbolView As ICollectionView

    'Symbols list in Familly mode
    Public Property ItemsFamilieView As ICollectionView


    ' Property PathFamilies
    Public Property PathFamilies As String
        Get
            Return Me.m_PathFamilies
        End Get
        Set(ByVal value As String)
            ' value must not be Nothing because Equals is called on it. String.Equals is ordinal
            ' and ignores Option Compare Text, so "C:\Fam" versus "c:\fam" counts as a change and
            ' triggers a rescan.
            If Not value.Equals(Me.m_PathFamilies) Then
                Me.m_PathFamilies = value
                NotifyPropertyChanged("PathFamilies")
            End If
        End Set
    End Property
    Private m_PathFamilies As String

    Public Property IncludeSubFolder As Boolean
        Get
            Return Me.m_IncludeSubFolder
        End Get
        Set(ByVal value As Boolean)
            Me.m_IncludeSubFolder = value
            ' Changing IncludeSubFolder alone triggers no rescan, because NotifyPropertyChanged
            ' has no case for it. Callers pass the flag to UpdateFamilyFileList themselves.
            NotifyPropertyChanged("IncludeSubFolder")
        End Set
    End Property
    Private m_IncludeSubFolder As Boolean

    ' Property Status
    Public Property StatusText As String
        Get
            Return Me.m_StatusText
        End Get
        Set(ByVal value As String)
            Me.m_StatusText = value
            NotifyPropertyChanged("StatusText")
        End Set
    End Property
    Private m_StatusText As String

    ' Property Status
    Public Property StatusRight As String
        Get
            Return Me.m_StatusRight
        End Get
        Set(ByVal value As String)
            Me.m_StatusRight = value
            NotifyPropertyChanged("StatusRight")
        End Set
    End Property
    Private m_StatusRight As String

    ' Property Images folder
    Public Property LocationImagesCategorie As String
        Get
            Return Me.m_LocationImagesCategorie
        End Get
        Set(ByVal value As String)
            ' The value is filled from the registry at construction. It is used for category
            ' images, for the dialog image path in EditListCategorie, and by the "MnuOpenImages"
            ' menu.
            Me.m_LocationImagesCategorie = value
        End Set
    End Property
    Private m_LocationImagesCategorie As String

    'Property for dir Assembly
    Public Property DirAssembly As String
        Get
            Return Me.m_DirAssembly
        End Get
        Set(ByVal value As String)
            ' DirAssembly is the folder of the running assembly. GetCategorieImage falls back to
            ' it when the configured image folder is missing.
            Me.m_DirAssembly = value
        End Set
    End Property
    Private m_DirAssembly As String

    Public Property DefaultFolder As String
        Get
            Return Me.m_DefaultFolder
        End Get
        Set(ByVal value As String)
            ' The value is set to My Documents in the constructor. BtnFindPathFamilies_Click uses
            ' a local variable of the same name rather than this property.
            Me.m_DefaultFolder = value
        End Set
    End Property
    Private m_DefaultFolder As String

    Public Property MruListPath As ObservableCollection(Of String)
        Get
            Return Me.m_MruListPath
        End Get
        Set(ByVal value As ObservableCollection(Of String))
            Me.m_MruListPath = value
            NotifyPropertyChanged("MruListPath")
        End Set
    End Property
    Private m_MruListPath As ObservableCollection(Of String)

    Public Property MruXmlListPath As CsMruXmlListPath
        Get
            Return Me.m_MruXmlListPath
        End Get
        Set(ByVal value As CsMruXmlListPath)
            Me.m_MruXmlListPath = value
            NotifyPropertyChanged("MruXmlListPath")
        End Set
    End Property
    Private m_MruXmlListPath As CsMruXmlListPath

#End Region

#Region "Registry Methods"
    ''' <summary>
    ''' Get values in Registry
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetRegValues()
        ' Reads LocationImagesCategorie as a string value from the LocalMachine hive. The key is
        ' built from GravityApplication.AddinVersion and the "FAMILIES EXPLORER" section.
        Me.LocationImagesCategorie = CsRegistre.GetRegSZ(RegRootKey.LocalMachine,
                                                         GravityApplication.AddinVersion,
                                                         "FAMILIES EXPLORER",
                                                         "LocationImagesCategorie",
                                                         "C:\ProgramData\Gravity\Common Datas\FamiliesExplorer\Images Categorie",
                                                         False)
    End Sub
    ''' <summary>
    ''' Set values in Registry
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetValues()
        ' Writes LocationImagesCategorie back under the same hive, key and value name that
        ' GetRegValues reads.
        CsRegistre.SetRegSZ(RegRootKey.LocalMachine,
                            GravityApplication.AddinVersion,
                            "FAMILIES EXPLORER",
                            "LocationImagesCategorie",
                            Me.LocationImagesCategorie,
                            False)
    End Sub

#End Region

#Region "Window Events"
    ''' <summary>
    ''' Handle the click event of the include subfolder checkbox
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CkIncludeSubFolder_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' The IsLoaded guard ignores clicks raised while the window is still being built. The
        ' explicit rescan is needed because setting IncludeSubFolder does not trigger one by
        ' itself.
        If Me.IsLoaded Then
            IncludeSubFolder = CType(sender, CheckBox).IsChecked
            Me.UpdateFamilyFileList(Me.PathFamilies, Me.IncludeSubFolder)
        End If
    End Sub

#End Region

#Region "Manage window Family Drag & Drop"

    ''' <summary>
    ''' This single shared instance lets a repeated command reuse the open window instead of
    ''' creating another.
    ''' </summary>
    Private Shared _WPFWindow As FamilyDragAndDropWPF
    Public Shared Property WPFWindow() As FamilyDragAndDropWPF
        Get
            Return _WPFWindow
        End Get
        Set(ByVal value As FamilyDragAndDropWPF)
            _WPFWindow = value
        End Set
    End Property


    Private Sub FamilyDragAndDropWPF_Closed(sender As Object, e As System.EventArgs)
        ' Clearing the shared reference on close makes the next GetWPFWindow call build and show a
        ' new window.
        WPFWindow = Nothing
    End Sub

    ''' <summary>
    ''' Creates and shows the window only when none is open; otherwise it returns the existing one
    ''' unchanged, still bound to the document it was created with. The owner is set to Revit's main
    ''' window handle, so the window stays with Revit and centres on it.
    ''' </summary>
    Public Shared Function GetWPFWindow(ByVal CommandData As Autodesk.Revit.UI.ExternalCommandData) As FamilyDragAndDropWPF

        Dim HwndRevit As IntPtr = CommandData.Application.MainWindowHandle
        ' Searches Revit's root window for AvalonDock document panes. If the root visual is not a
        ' Window, TryCast gives Nothing and the search yields nothing.
        Dim MainControlsRevit = FindLogicalChildren(Of Xceed.Wpf.AvalonDock.Controls.LayoutDocumentPaneControl)(TryCast(HwndSource.FromHwnd(HwndRevit).RootVisual, System.Windows.Window))

        If WPFWindow Is Nothing Then
            WPFWindow = New FamilyDragAndDropWPF(CommandData.View.Document)

            Dim mainHelper As New WindowInteropHelper(WPFWindow)
            mainHelper.Owner = HwndRevit
            WPFWindow.WindowStartupLocation = WindowStartupLocation.CenterOwner
            If MainControlsRevit.FirstOrDefault IsNot Nothing Then
                ' The window height follows the first document pane, 50 pixels shorter; for
                ' example, a pane 900 high gives a height of 850. When no pane is found, the XAML
                ' height stays.
                WPFWindow.Height = MainControlsRevit.FirstOrDefault.ActualHeight - 50
            End If
            WPFWindow.Show()

        End If

        Return WPFWindow

    End Function

    'Find all logical children of a given type
    Public Shared Iterator Function FindLogicalChildren(Of T As DependencyObject)(ByVal depObj As DependencyObject) As IEnumerable(Of T)

        ' Walks the logical tree depth-first, yielding a matching node before its descendants.
        ' Children that are not DependencyObject, such as plain string content, are skipped
        ' together with anything beneath them.
        If depObj IsNot Nothing Then
            For Each RawChild As Object In LogicalTreeHelper.GetChildren(depObj)
                If TypeOf RawChild Is DependencyObject Then
                    Dim Child As DependencyObject = DirectCast(RawChild, DependencyObject)
                    If TypeOf Child Is T Then
                        Yield DirectCast(Child, T)
                    End If

                    For Each ChildOfChild As T In FindLogicalChildren(Of T)(Child)
                        Yield ChildOfChild
                    Next
                End If
            Next
        End If

    End Function

#End Region

#Region "Symbols Family Manage"

    Public Shared ReadOnly Property FamilyCategory As Autodesk.Revit.DB.BuiltInCategory
        Get
            ' Returns a fixed category regardless of the category toggles used by the symbol
            ' filter.
            Return BuiltInCategory.OST_PipeFitting
        End Get
    End Property

    'Clear Symbol List
    Public Sub ClearListSymbols()
        Me.DataSymbols.Clear()
    End Sub

    'Get Elements filtered by categories ...
    Private Function GetCatFilter() As IEnumerable(Of Element)

        Dim Categories As ICollection(Of ElementId) = ParameterFilterUtilities.GetAllFilterableCategories

        ' ObjBuiltInCategoryUtils.GetCategoryFilter supplies the categories. OfClass(FamilySymbol)
        ' keeps only family types, not placed instances, from the window's document.
        Dim CatFilter As New ElementMulticategoryFilter(ObjBuiltInCategoryUtils.GetCategoryFilter)
        Return New FilteredElementCollector(Document).WherePasses(CatFilter).OfClass(GetType(FamilySymbol))

    End Function


    Private Function InitListBuiltInCategoryFilter() As List(Of Autodesk.Revit.DB.BuiltInCategory)

        ' Builds a new list of nine MEP-related categories on each call, so a caller may modify
        ' its copy freely.
        Return New List(Of BuiltInCategory) From {BuiltInCategory.OST_PipeFitting,
                                                 BuiltInCategory.OST_PipeAccessory,
                                                 BuiltInCategory.OST_SpecialityEquipment,
                                                 BuiltInCategory.OST_MechanicalEquipment,
                                                 BuiltInCategory.OST_DuctAccessory,
                                                 BuiltInCategory.OST_DuctFitting,
                                                 BuiltInCategory.OST_DuctTerminal,
                                                 BuiltInCategory.OST_PlumbingEquipment,
                                                 BuiltInCategory.OST_PlumbingFixtures}

    End Function

    'Update Symbol List 
    Public Sub UpdateSymbols()

        ' The collector is lazy; the document query runs when the loop below enumerates it.
        Dim CatFilter As IEnumerable(Of Element) = Me.GetCatFilter

        'Clean the list
        DataSymbols.Clear()

        ' Each family type is rebuilt from the document on every call. Earlier SymbolFamilieItem
        ' objects and their images are discarded by the Clear above.
        For Each iData As FamilySymbol In CatFilter

            Dim isHidden As Integer = iData.Family.Parameter(BuiltInParameter.FAMILY_HIDDEN_WHEN_NO_VIEWS_FLAG).AsInteger

            ' Only families whose FAMILY_HIDDEN_WHEN_NO_VIEWS_FLAG is 0 are listed. Any nonzero
            ' value skips every type of that family.
            If isHidden = 0 Then ' parfait
                Dim iSymbol As New SymbolFamilieItem
                iSymbol.FamilyName = iData.Family.Name
                iSymbol.SymbolName = iData.Name
                iSymbol.Model = GetFisBuiltInParameters(iData, BuiltInParameter.ALL_MODEL_MODEL)
                iSymbol.Description = GetFisBuiltInParameters(iData, BuiltInParameter.ALL_MODEL_DESCRIPTION)
                iSymbol.ManuFacturer = GetFisBuiltInParameters(iData, BuiltInParameter.ALL_MODEL_MANUFACTURER)
                ' Previews are requested at 64 by 64 pixels. The element Id is kept so
                ' ListView_MouseMove can hand it to Revit when the item is dragged.
                iSymbol.ImageData = LoadImage(iData, New System.Drawing.Size(64, 64))
                iSymbol.Id = iData.Id
                iSymbol.BuiltInCategory = iData.Category.BuiltInCategory
                DataSymbols.Add(iSymbol)
            End If

        Next

        'Update View
        Me.ItemsViewSymbols.Refresh()

    End Sub

    'Clear Symbol List
    Public Sub ClearSymbols()
        'clean the list
        DataSymbols.Clear()
        'Update View
        Me.ItemsViewSymbols.Refresh()
    End Sub


    'Load image of family symbol
    Private Function LoadImage(ByVal sFamilySymbol As FamilySymbol, ByVal ImageSize As System.Drawing.Size) As BitmapImage

        ' GetPreviewImage can return Nothing, for example for a type with no stored preview. In
        ' that case a packaged placeholder image is used.
        Dim ReturnImage As BitmapImage
        Dim iImage As System.Drawing.Bitmap = sFamilySymbol.GetPreviewImage(ImageSize)

        If iImage Is Nothing Then
            ReturnImage = New BitmapImage(New Uri("pack://application:,,,/Gravity.WPF.Shared;component/Images/NotPreviewImage_32x32.png")).ToBitmapImage
        Else
            ReturnImage = iImage.ToBitmapImage
            ' The GDI bitmap is disposed once converted, so each listed type does not keep a GDI
            ' handle open.
            iImage.Dispose()
        End If

        Return ReturnImage

    End Function

    'Get Built in parameters
    Private Function GetFisBuiltInParameters(ByVal Fs As FamilySymbol, ByVal Bip As BuiltInParameter) As String

        ' Returns String.Empty when the symbol is Nothing or lacks the parameter. Otherwise it
        ' returns the parameter's AsString value.
        Dim Param As Autodesk.Revit.DB.Parameter
        Dim ObjOut As String = String.Empty

        If Not Fs Is Nothing Then
            Param = Fs.Parameter(Bip)
            If Not Param Is Nothing Then
                Dim StrValue As String = Param.AsValueString
                ObjOut = Param.AsString
            End If
        End If

        Return ObjOut

    End Function

#End Region

#Region "Drag & Drop Control Event"

    ''' <summary>
    ''' Manage List view of family symbols and drag and drop
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ListView_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs)

        ' A drag starts while the left button is held, except over a Thumb. This keeps scroll-bar
        ' or column-resize drags from starting a drop.
        If e.LeftButton = System.Windows.Input.MouseButtonState.Pressed _
            AndAlso Not TypeOf e.MouseDevice.Target Is Primitives.Thumb Then

            ' Only the first selected type is dragged, even when several are selected.
            Dim paramSymbol As SymbolFamilieItem = ListViewSymbol.SelectedItems.Cast(Of SymbolFamilieItem)().FirstOrDefault
            If (paramSymbol IsNot Nothing) Then

                Dim Dhandle As Autodesk.Revit.UI.IDropHandler = New LoadedFamilyDropHandler
                Dim Dscope As Object = paramSymbol.Id

                ' Revit receives the ElementId as drop data together with the handler, and calls
                ' that handler when the item is dropped in a view.
                UIApplication.DoDragDrop(Dscope, Dhandle)

            End If

        End If
    End Sub

    ''' <summary>
    ''' Manage view of family categorie and drag and drop
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ListBox_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs)

    End Sub

    Private Sub ListFamilies_StatusTextChange(sender As Object, e As RoutedEventArgs)
        Dim ObjList As ExternalFamiliesList = DirectCast(sender, ExternalFamiliesList)
        ' DoEvents lets the status bar repaint while the family list control is still scanning
        ' folders.
        Me.StatusText = ObjList.Status
        Me.DoEvents()
    End Sub

    Private Sub CtrlListFamilies_StatusRightChange(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim ObjList As ExternalFamiliesList = DirectCast(sender, ExternalFamiliesList)
        ' The right-hand status shows the file count as "n Fichier(s) trouvé(s)"; for example, 12
        ' files gives "12 Fichier(s) trouvé(s)".
        Me.StatusRight = String.Format("{0} Fichier(s) trouvé(s)", ObjList.FilesCount)
        Me.DoEvents()
    End Sub

    Private Sub ListFamilies_FoundFamiliesChange(sender As ExternalFamiliesList, e As RoutedEventArgs)
        ' This is the same message as the status-right handler, raised from the control's
        ' found-families event.
        Me.StatusRight = String.Format("{0} Fichier(s) trouvé(s)", sender.FilesCount)
        Me.DoEvents()
    End Sub

    Private Sub CtrlListFamilies_DragAndDrop(sender As Object, e As System.Windows.RoutedEventArgs)
        ' e.OriginalSource must be an ExternalFamilieItem, or DirectCast throws; the Nothing test
        ' only covers an empty source.
        Dim obFamilie As ExternalFamilieItem = DirectCast(e.OriginalSource, ExternalFamilieItem)
        If Not obFamilie Is Nothing Then
            Dim FileList As New List(Of String)
            ' Revit's file drag takes a list of full paths. The item's folder and file name are
            ' joined, for example "D:\Fam" and "Te.rfa" give "D:\Fam\Te.rfa".
            FileList.Add(Path.Combine(obFamilie.Path, obFamilie.FileName))
            UIApplication.DoDragDrop(FileList)
        End If

    End Sub

    'Refresh Family in selected folder
    Private Sub BtnRefreshFolder_Click(sender As Object, e As System.Windows.RoutedEventArgs)

        ' When the combo path differs from PathFamilies, the assignment already rescans with the
        ' previous subfolder flag. The explicit call then rescans with the checkbox value, so the
        ' checkbox setting is the one that ends up shown. An indeterminate checkbox counts as
        ' False.
        If Me.IsLoaded And Me.IsInitialized Then
            Me.PathFamilies = Me.CbPathFamilies.SelectedItem.ToString
            IncludeSubFolder = Me.CkIncludeSubFolder.IsChecked.GetValueOrDefault()
            Me.UpdateFamilyFileList(Me.PathFamilies, IncludeSubFolder)
        End If

    End Sub

    ''' <summary>
    ''' Manage event by control changes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Categories_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)

        ' Both the folder combo and the category list share this handler. A selection is acted on
        ' only when it comes from the control, matched by Name, that belongs to the active
        ' TypeList. Selections in the inactive control leave PathFamilies untouched.
        Dim CtrlName As String = TryCast(e.OriginalSource, System.Windows.Controls.Control).Name
        Dim ObjOut As Object = Nothing

        Select Case True
            Case Me.TypeList = TypeListExplorer.Folder And CtrlName = "CbPathFamilies"
                ObjOut = CType(sender, System.Windows.Controls.ComboBox).SelectedItem
                If ObjOut IsNot Nothing Then
                    Me.IncludeSubFolder = False
                    Me.PathFamilies = ObjOut.ToString
                End If
            Case Me.TypeList = TypeListExplorer.Categories And CtrlName = "ListCategories"
                ObjOut = CType(sender, ListBox).SelectedItem
                If ObjOut IsNot Nothing Then
                    Me.IncludeSubFolder = CType(ObjOut, CategorieItem).IncludeSubFolder
                    Me.PathFamilies = CType(ObjOut, CategorieItem).RootFolder
                End If
        End Select

    End Sub

    Private Sub BtnFindPathFamilies_Click(sender As Object, e As System.Windows.RoutedEventArgs)

        Try
            Dim SelFolder As String
            Dim DefaultFolder As String
            Dim NotSelected As Boolean

            'Default
            DefaultFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

            'Call the method to find a path
            SelFolder = FileFolderWinUtils.FindPath(NotSelected, "Recherche un dossier", DefaultFolder)

            ' A folder is inserted only when the picker returned a non-empty path and did not
            ' report that nothing was selected.
            If SelFolder <> String.Empty And Not NotSelected Then
                'Insert path 
                Me.InsertPath(SelFolder)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub InsertPath(ByVal sPath As String)

        ' IndexOf uses ordinal string equality, not Option Compare Text. A path already in the
        ' list is simply selected and nothing is saved.
        If MruListPath.IndexOf(sPath) = -1 Then

            ' A new path is added at the top only if it exists on disk, then selected and
            ' persisted. For example, the list {"D:\A","D:\B"} plus "D:\C" becomes
            ' {"D:\C","D:\A","D:\B"} with index 0 selected.
            If Not String.IsNullOrEmpty(sPath) AndAlso Not MruListPath.Contains(sPath) AndAlso Directory.Exists(sPath) Then
                MruListPath.Insert(0, sPath)
                CbPathFamilies.SelectedIndex = 0
                Me.MruXmlListPath.SetMruList(MruListPath)
            End If
        Else
            CbPathFamilies.SelectedIndex = MruListPath.IndexOf(sPath)
            Return
        End If

    End Sub

    Private Sub RemovePath(ByVal sPath As String)

        ' Before removing, the selection moves to the next entry, or to the previous one when the
        ' last entry is removed. With 3 entries, removing index 2 selects 1 and removing index 0
        ' selects 1. With a single entry the index becomes -1 and the selection clears.
        If Not String.IsNullOrEmpty(sPath) AndAlso MruListPath.Contains(sPath) Then
            Dim IndexSel As Integer = MruListPath.IndexOf(sPath)
            Dim nCount As Integer = MruListPath.Count
            Dim IndexNew As Integer = 0

            If IndexSel + 1 = nCount Then
                IndexNew = IndexSel - 1
            Else
                IndexNew = IndexSel + 1
            End If

            ' The <> test is case-insensitive under Option Compare Text, so any casing of this
            ' folder is refused with a warning. The selection is not moved in that case.
            If sPath <> "C:\ProgramData\Gravity" Then
                CbPathFamilies.SelectedIndex = IndexNew
                MruListPath.Remove(sPath)
                Me.MruXmlListPath.SetMruList(MruListPath)
            Else
                MessageBox.Show("Vous ne pouvez pas supprimer le dossier par défaut !.", "Supprime un dossier", MessageBoxButton.OK, MessageBoxImage.Warning)
            End If

        End If

    End Sub

    ' Get curent path for open folder
    Private Sub BtnOpenFolder_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' The folder opened is the one currently selected in the path combo, not PathFamilies.
        Dim FolderPath As String = Me.CbPathFamilies.SelectedItem.ToString
        OpenFolder(FolderPath)
    End Sub

    Private Sub OpenFolder(ByVal FolderPath As String)
        ' Explorer is started only for a folder that exists; otherwise a warning naming the folder
        ' is shown.
        If Directory.Exists(FolderPath) Then
            System.Diagnostics.Process.Start("explorer.exe", FolderPath)
        Else
            MessageBox.Show(String.Format("Le dossier {0} n'existe pas !.", FolderPath), "Ouvre un dossier", MessageBoxButton.OK, MessageBoxImage.Warning)
        End If
    End Sub

    'Refresh Family in folder
    Private Sub BtnRefreshCategories_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' Rescans with the current PathFamilies and the current IncludeSubFolder flag, without
        ' clearing the list control's filters.
        UpdateFamilyFileList(Me.PathFamilies)
    End Sub

    Private Sub MoveDown_Click(sender As Object, e As RoutedEventArgs)
        Dim i As Integer = ListCategories.SelectedIndex
        ' ObservableCollection.Move takes the old index first, so the item below the selection is
        ' moved up into its place. For example, [A,B,C] with A selected becomes [B,A,C]. This
        ' relies on ListCategories showing DataCategorie in the same order.
        If i >= 0 AndAlso i < ListCategories.Items.Count - 1 Then
            Dim newplaceindex As Integer = i + 1
            DataCategorie.Move(newplaceindex, i)
        End If
    End Sub

    Private Sub MoveUp_Click(sender As Object, e As RoutedEventArgs)
        Dim i As Integer = ListCategories.SelectedIndex
        ' Mirror of MoveDown: the item above is moved down into the selected slot. For example,
        ' [A,B,C] with C selected becomes [A,C,B].
        If i > 0 Then
            Dim newplaceindex As Integer = i - 1
            DataCategorie.Move(newplaceindex, i)
        End If
    End Sub

    'Update combo List Categories
    Private Sub LstCategories_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        Dim CboCategories As System.Windows.Controls.ComboBox = DirectCast(sender, System.Windows.Controls.ComboBox)

        ' The category file name is built from the selected combo value. For example, "Vannes"
        ' loads "Vannes.xml" from XmlPathFile. If that file is missing, the current list stays as
        ' it is.
        If IsInitialised AndAlso CboCategories.SelectedValue IsNot Nothing Then
            With Me.ObjXmlDatasCategorie
                .XmlFileName = String.Concat(CboCategories.SelectedValue.ToString, ".xml")
                .XmlFullFileName = Path.Combine(.XmlPathFile, .XmlFileName)

                If File.Exists(.XmlFullFileName) Then
                    DataCategorie = .LoadDatas
                    ' LoadDatas supplies a new collection, so the dirty-flag handler must be
                    ' attached again here.
                    AddHandler DataCategorie.CollectionChanged, AddressOf Me.Categorie_CollectionChanged

                    If Me.ListCategories.HasItems Then

                        Dim nCount As Integer
                        nCount = Me.ListCategories.Items.Count
                        Me.ListCategories.SelectedIndex = 0
                        Dim ObjCatItem As CategorieItem = ListCategories.SelectedItem
                        ' Pushing the first entry's flag and root folder makes the file list
                        ' follow the newly loaded category file. The PathFamilies setter rescans
                        ' only if the root differs from the current path.
                        IncludeSubFolder = ObjCatItem.IncludeSubFolder
                        PathFamilies = ObjCatItem.RootFolder
                    End If

                End If

            End With
        End If

    End Sub

    ''' <summary>
    ''' Process all events plugged in .NET
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DoEvents()
        'This is the equivalent of Application.DoEvents in Win Form .NET
        Dim frame = New DispatcherFrame()
        'this will begin async. the DispatcherFrame is being used for cooperation between threads
        Dispatcher.CurrentDispatcher.BeginInvoke(DispatcherPriority.Background, New DispatcherOperationCallback(AddressOf ExitFrame), frame)
        ' PushFrame runs a nested message loop until ExitFrame, queued at Background priority,
        ' sets Continue to False. Every pending item of higher priority, such as rendering or
        ' binding, runs first. Handlers can re-enter during this call.
        Dispatcher.PushFrame(frame)
        'You can see this as a blocking call, but still processing the DispatcherMessages though
    End Sub

    'The exit point for the Dispatcherframe of DoEvents
    Public Function ExitFrame(ByVal f As Object) As Object
        ' Ending the frame returns control to the caller of DoEvents.
        CType(f, DispatcherFrame).Continue = False
        Return Nothing
    End Function

    Private Function GetCategorieImage(ByVal ImageName As String) As BitmapImage
        ' The embedded image is the result when LocationImagesCategorie is empty.
        Dim Res As BitmapImage = Gravity.WPF.Shared.Resources.Resources.Smile_N_32x32.ToBitmapImage

        If Not String.IsNullOrEmpty(Me.LocationImagesCategorie) Then
            If Directory.Exists(Me.LocationImagesCategorie) Then
                ' A configured folder that exists is used; otherwise the same file name is looked
                ' up in the assembly folder.
                Res = New BitmapImage(New System.Uri(Path.Combine(Me.LocationImagesCategorie, ImageName)))
            Else
                Res = New BitmapImage(New System.Uri(Path.Combine(Me.DirAssembly, ImageName)))
            End If
        End If

        Return Res

    End Function

    Private Sub MenuItem_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim ObjMnu As MenuItem = CType(sender, MenuItem)

        ' Select Case on strings follows Option Compare Text, so menu names match regardless of
        ' case.
        Select Case ObjMnu.Name
            Case "MnuEditList"
                Me.EditListCategorie()
            Case "MnuNewList"
                Me.NewListCategorie()
            Case "MnuDeleteList"
                Me.DeleteListCategorie()
            Case "MnuOpenImages"
                Me.OpenFolder(Me.LocationImagesCategorie)
        End Select


    End Sub


    Private Sub EditListCategorie()

        Dim iData As CategorieItem = Me.ListCategories.SelectedItem
        Dim Dlg As New DialogCategorie(iData)

        Dlg.ShowDialog()

        ' The selected entry's fields are overwritten from the dialog's view model only when
        ' DataChanged is True. The edit is made in place in DataCategorie, so it is saved only on
        ' Apply.
        If Dlg.DialogResult Then
            Dim ObjCategorie As CategorieItem = DataCategorie(Me.ListCategories.SelectedIndex)

            With Dlg
                Dim ObjCatDlg As CategorieItem = Dlg._Vm.CategorieItem
                If Dlg._Vm.DataChanged Then

                    With ObjCategorie
                        .Categorie = Dlg._Vm.Categorie
                        .Description = Dlg._Vm.Description
                        ' The display text is rebuilt from the edited values; for example,
                        ' Categorie "Vannes" and Description "Acier" give "Vannes : Acier".
                        .DisplayMember = String.Format("{0} : {1}", .Categorie, .Description)
                        .RootFolder = Dlg._Vm.RootFolder
                        .SubFolder = Dlg._Vm.SubFolder
                        .IncludeSubFolder = Dlg._Vm.IncludeSubFolder
                        .ImageName = Dlg._Vm.ImageName
                        ' The image is read from LocationImagesCategorie and ImageName. The Using
                        ' block disposes the GDI image once it has been converted.
                        Using ImgFile As System.Drawing.Image = System.Drawing.Bitmap.FromFile(Path.Combine(Me.LocationImagesCategorie, .ImageName))
                            .Image = ImgFile.ToBitmapImage
                        End Using
                    End With
                    Me.CollectionChanged = Dlg._Vm.DataChanged
                    Me.PathsChanged = Dlg._Vm.PathsChanged

                    Me.ListCategories.Items.Refresh()

                    If Me.PathsChanged Then
                        ' The rescan uses RootFolder joined with SubFolder, for example "D:\Fam"
                        ' and "Vannes" give "D:\Fam\Vannes". It is called directly, so
                        ' PathFamilies keeps its previous value.
                        Me.UpdateFamilyFileList(Path.Combine(ObjCategorie.RootFolder, ObjCategorie.SubFolder), ObjCategorie.IncludeSubFolder)

                    End If
                End If
            End With
        End If

    End Sub

    Private Sub NewListCategorie()

        ' Inside the initializer, DisplayMember and Image read members assigned earlier in the
        ' same block. This gives "New Categorie : Description" and a packaged image URI ending in
        ' the default image name.
        Dim ObjCategorie As New CategorieItem With {
                                                    .Categorie = "New Categorie",
                                                    .Description = "Description",
                                                    .DisplayMember = String.Format("{0} : {1}", .Categorie, .Description),
                                                    .RootFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments),
                                                    .SubFolder = "",
                                                    .ImageName = "Smile_N 32x32.png",
                                                    .Image = New System.Windows.Media.Imaging.BitmapImage(New System.Uri("pack://application:,,,/Gravity.WPF.Shared;component/Images Categorie/" & .ImageName))
        }

        ' Adding raises CollectionChanged on DataCategorie, which marks the list as unsaved.
        Me.DataCategorie.Add(ObjCategorie)

    End Sub

    Private Sub DeleteListCategorie()
        Dim ObjCategorie As CategorieItem = Me.ListCategories.SelectedItem
        ' The selection moves to the first entry before the removal, so the removed item is no
        ' longer the selected one.
        Me.ListCategories.SelectedIndex = 0
        Me.DataCategorie.Remove(ObjCategorie)
    End Sub

    Private Sub CtxCategorie_Click(sender As Object, e As RoutedEventArgs)
        Dim ObjMnu As MenuItem = CType(sender, MenuItem)
        ' The current category name is read before the switch, so every menu action needs a
        ' selected combo item.
        Dim CurCat As String = Me.CbCategories.SelectedItem.ToString

        Select Case ObjMnu.Name
            Case "CtxNewListCategorie"
                Dim iData As String = ""
                Dim Dlg As New DialogListCategorie(iData)

                Dlg.ShowDialog()

                If Dlg.DialogResult Then
                    With Dlg
                        Dim NewCategorie As String = Dlg._Vm.CategorieName
                        ' The name is added to the combo only when the view model reports a change
                        ' and NewXmlCategorieFile reports that the XML file was created.
                        If Dlg._Vm.DataChanged Then
                            'Save Xml Files
                            If Me.ObjXmlDatasCategorie.NewXmlCategorieFile(NewCategorie) Then
                                'Update the combo
                                Me.XmlCategoriesCollection.Add(NewCategorie)
                            End If
                        End If
                    End With
                End If

            Case "CtxDeleteListCategorie"
                If Me.ObjXmlDatasCategorie.DelXmlCategorieFile(CurCat) Then
                    'Update the combo
                    Me.XmlCategoriesCollection.Remove(CurCat)
                    ' The combo is moved to the first list after this removal. Through
                    ' LstCategories_SelectionChanged, that loads the first list.
                    Me.CbCategories.SelectedIndex = 0
                End If

            Case "CtxOpenFolderCategorie"
                Me.OpenFolder(Me.ObjXmlDatasCategorie.XmlPathFile)

        End Select
    End Sub

    Private Sub CtxPaths_Click(sender As Object, e As RoutedEventArgs)

        Dim ObjMnu As MenuItem = CType(sender, MenuItem)
        ' The selected path is read before the switch, so both menu actions need a selected combo
        ' item.
        Dim CurPath As String = Me.CbPathFamilies.SelectedItem.ToString

        Select Case ObjMnu.Name
            Case "CtxDeleteListPath"
                Me.RemovePath(CurPath)
            Case "CtxOpenFolderPath"
                ' This opens the fixed folder holding the recent-folder XML, not the selected
                ' path.
                Me.OpenFolder("C:\ProgramData\Gravity\Common Datas\FamiliesExplorer\MRU")
        End Select

    End Sub

    Private Sub RbTypeList_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        'type of list by categorie or folder
        Dim CtlName As String = CType(sender, RadioButton).Name
        ' Radio buttons are matched by Name. Any name other than "RbFolder" selects Categories
        ' mode.
        Select Case CtlName
            Case "RbFolder"
                Me.TypeList = TypeListExplorer.Folder
            Case "RbCategory"
                Me.TypeList = TypeListExplorer.Categories
            Case Else
                Me.TypeList = TypeListExplorer.Categories
        End Select
    End Sub

    Private Sub BtnApply_click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' SaveDatas returns True on success, which leaves CollectionChanged False; a failed save
        ' keeps the list marked as changed.
        CollectionChanged = Not Me.ObjXmlDatasCategorie.SaveDatas(Me.DataCategorie)
    End Sub

#End Region

#Region "Notify property changed"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Every property setter routes through this one method, which is where bindings are told of a
    ''' change and where the reload side effects are chosen.
    ''' </summary>
    Protected Sub NotifyPropertyChanged(propertyName As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

        ' These side effects run after PropertyChanged is raised. Any assignment to TypeList,
        ' PathFamilies or SearchText, including one from code, reloads or refreshes.
        Select Case propertyName
            Case "TypeList"
                UpdateTypeList()
            Case "PathFamilies"
                ' The guard keeps path changes made before the window is loaded from scanning. The
                ' list control's filters are cleared before each rescan of the new path.
                If Me.IsLoaded And Me.IsInitialized Then
                    Me.CtrlListFamilies.ClearFilters()
                    Me.UpdateFamilyFileList(PathFamilies) 'Path is Ok No need refresh
                End If
            Case "SearchText"
                Me.ItemsViewSymbols.Refresh()
            Case "DataBuiltInCategory"
                If Not Me.ItemsViewSymbols Is Nothing Then
                End If
        End Select

    End Sub


    Private Sub NotifyCollectionChanged(sender As Object, Args As NotifyCollectionChangedEventArgs)
        ' All five defined actions only leave the Select; the exception is reached only for a
        ' value outside the enumeration.
        Select Case Args.Action
            Case NotifyCollectionChangedAction.Add
                Exit Select

            Case NotifyCollectionChangedAction.Remove
                Exit Select

            Case NotifyCollectionChangedAction.Replace
                Exit Select

            Case NotifyCollectionChangedAction.Move
                Exit Select

            Case NotifyCollectionChangedAction.Reset
                Exit Select

            Case Else
                Throw New NotImplementedException()
        End Select

    End Sub

    Private Sub Categorie_CollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        Select Case e.Action
            Case NotifyCollectionChangedAction.Add
                Exit Select
            Case NotifyCollectionChangedAction.Remove
                Exit Select
            Case NotifyCollectionChangedAction.Replace
                Exit Select
            Case NotifyCollectionChangedAction.Move
                Exit Select
            Case NotifyCollectionChangedAction.Reset
                Exit Select
            Case Else
                Exit Select
        End Select

        ' Every change kind, including Move from the up and down buttons, marks the category list
        ' as needing Apply.
        Me.CollectionChanged = True
    End Sub

    Private Sub BuiltInCategoryCollection_CollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        Select Case e.Action
            Case NotifyCollectionChangedAction.Add
                Exit Select
            Case NotifyCollectionChangedAction.Remove
                Exit Select
            Case NotifyCollectionChangedAction.Replace
                Exit Select
            Case NotifyCollectionChangedAction.Move
                Exit Select
            Case NotifyCollectionChangedAction.Reset
                Exit Select
            Case Else
                Exit Select
        End Select
        ' Any change to the collection this handler is attached to sets the flag, whatever the
        ' action.
        Me.BuiltInCategoryChanged = True
    End Sub


#End Region

#Region "Manage Builtin Categories"

    Private Sub BtnRefreshSymbols_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' UpdateSymbols re-queries the document, so this picks up family types loaded since the
        ' last refresh.
        Me.UpdateSymbols()
        Me.ItemsViewSymbols.Refresh()
    End Sub

    Private Sub ClearBultInCategoryFilter_Click(sender As Object, e As System.Windows.RoutedEventArgs)

        ' Unchecking every category clears the toggles. The rebuild then reads the filter from
        ' ObjBuiltInCategoryUtils again.
        For Each ItemCat As BuiltInCategoryItem In DataBuiltInCategory
            ItemCat.IsChecked = False
        Next

        ' Raising the notification tells bindings the category toggles changed;
        ' NotifyPropertyChanged runs no reload for this name.
        Me.NotifyPropertyChanged("DataBuiltInCategory")
        Me.UpdateSymbols()
        Me.ItemsViewSymbols.Refresh()

    End Sub

    Private Sub BuiltInCategory_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim ObjBtn As Windows.Controls.Primitives.ToggleButton
        ObjBtn = CType(sender, Windows.Controls.Primitives.ToggleButton)
        ' Each toggle click re-runs the full document query, so the symbol list reflects the
        ' category filter read from ObjBuiltInCategoryUtils at that moment.
        Me.UpdateSymbols()
        Me.ItemsViewSymbols.Refresh()
    End Sub


#End Region


End Class
