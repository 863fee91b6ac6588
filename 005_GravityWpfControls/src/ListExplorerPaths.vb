' Code-behind for a WPF user control that lists PathItem folder entries and lets the user filter,
' select, add, repoint and remove them, shows the .rfa files of the selected folder, and saves the
' list to XML through DatasTools. The constructor takes the item collection and the XML file name
' from XAML resources. It wraps the collection in an ObservedCollection whose add, remove, move,
' replace and clear events record the kind of change and set the CollectionChanged dependency
' property, which raises ListChanged. Edits go through _CollectionView, whose optional filter
' keeps only items whose Id equals the Filter text. A detail pane collapses and expands with a
' per-frame quadratic animation, and Option Compare Text makes this file's string = comparisons
' ignore case.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports System.Xml
Imports System.Xml.Linq
Imports GravitySharedSpace

Public Class ListExplorerPaths
    Implements INotifyPropertyChanged

    Public Shared ReadOnly CollectionChangedProperty As DependencyProperty = DependencyProperty.Register("CollectionChanged", GetType(Boolean), GetType(ListExplorerPaths), New FrameworkPropertyMetadata(False))
    ''' <summary>
    ''' The default text is what TreeNodePath returns until a caller sets a node path.
    ''' </summary>
    Public Shared ReadOnly TreeNodePathProperty As DependencyProperty = DependencyProperty.Register("TreeNodePath", GetType(String), GetType(ListExplorerPaths), New PropertyMetadata("Aucune sélection..."))
    Public Shared ReadOnly FilterOnProperty As DependencyProperty = DependencyProperty.Register("FilterOn", GetType(Boolean), GetType(ListExplorerPaths), New PropertyMetadata(False))
    Public Shared ReadOnly FilterProperty As DependencyProperty = DependencyProperty.Register("Filter", GetType(String), GetType(ListExplorerPaths), New PropertyMetadata(""))

    ''' <summary>
    ''' The empty metadata gives the Boolean default False; the constructor then sets it to True so
    ''' the detail pane starts expanded.
    ''' </summary>
    Public Shared ReadOnly IsAreaExpandedProperty As DependencyProperty = DependencyProperty.Register("IsAreaExpanded", GetType(Boolean), GetType(ListExplorerPaths), New FrameworkPropertyMetadata())

    ''' <summary>
    ''' Pixel widths for the two grid areas: the list keeps at least 200, and the detail area moves
    ''' between 31 (collapsed) and 300 (expanded).
    ''' </summary>
    Private Const Area_LISTPATHS_MIN_SIZE As Double = 200
    Private Const Area_DETAIL_EXPANDED_SIZE As Double = 300
    Private Const Area_DETAIL_COLLAPSED_SIZE As Double = 31
    ''' <summary>
    ''' Animation length counted in rendered frames, not in time units, because AreaTimer grows by
    ''' one per Rendering callback.
    ''' </summary>
    Private Const Area_ANIMATE_MAXTIME As Double = 20

    Public Event ListChanged(sender As Object)

    Private _SelectedIndex As Integer = 0
    Private _ItemChanged As Boolean
    ''' <summary>
    ''' Kind of the last recorded change, set by the observer handlers and by BtnFindPath_Click;
    ''' CollectionChanged only says that something changed.
    ''' </summary>
    Private _CollectionChangedStatus As ObservedRaisonStatus
    Private _ListItems As ObservableCollection(Of PathItem)
    Private _CollectionView As ListCollectionView
    Private _ObjDataProvider As ObjectDataProvider
    Private _XmlDatasViewSource As CollectionViewSource
    ''' <summary>
    ''' Animation state shared by CollapseArea, ExpandArea and AnimateArea: frame counter, width at
    ''' the start and signed width change to apply.
    ''' </summary>
    Private AreaTimer As Double = 0
    Private AreaPreviousWidth As Double = 0
    Private AreaDelta As Double = 0
    Private _AppPath As String
    Private _XmlFullFileName As String

    Public Sub New()
        InitializeComponent()

        Dim Ressources As ResourceDictionary = Me.Resources
        _ObjDataProvider = Ressources("ItemsDatas")
        _XmlDatasViewSource = Ressources("XmlDatasViewSource")
        ' _ListItems is the same collection the XAML binds through the ItemsDatas provider, so
        ' changes made here show up in the list box.
        _ListItems = _ObjDataProvider.Data

#Region "Get XmlFullFileName"
        ' The provider's ObjectInstance is itself an ObjectDataProvider whose Data is a
        ' DatasPaths; this local shadows the field of the same name, and GetDataProviderFields
        ' stores its file name into the field through the XmlFullFileName property.
        Dim _XmlFullFileName As DatasPaths = CType(_ObjDataProvider.ObjectInstance, ObjectDataProvider).Data
        GetDataProviderFields(_XmlFullFileName)
#End Region

        IsAreaExpanded = True
        ' ViewChanged keeps _ItemChanged in step with the view's IsAddingNew flag each time the
        ' current item moves.
        AddHandler _CollectionView.CurrentChanged, AddressOf ViewChanged
        Me.AreaListPaths.MinWidth = Area_LISTPATHS_MIN_SIZE
        Me.AreaDetail.MinWidth = Area_DETAIL_COLLAPSED_SIZE
        AddHandler Me.AreasSplitter.DragCompleted, AddressOf AreasSplitter_DragCompleted

        ' The observer wraps _ListItems, so additions and removals made through _CollectionView
        ' are reported here as well.
        Dim xObserved As ObservedCollection(Of PathItem) = New ObservedCollection(Of PathItem)(_ListItems)

        AddHandler xObserved.OnCleared, New ObservedCollection(Of PathItem).ObservedCollectionResetDelegate(AddressOf xObserved_OnCleared)
        AddHandler xObserved.OnItemAdded, New ObservedCollection(Of PathItem).ObservedCollectionAddDelegate(AddressOf xObserved_OnItemAdded)
        AddHandler xObserved.OnItemMoved, New ObservedCollection(Of PathItem).ObservedCollectionMoveDelegate(AddressOf xObserved_OnItemMoved)
        AddHandler xObserved.OnItemRemoved, New ObservedCollection(Of PathItem).ObservedCollectionRemoveDelegate(AddressOf xObserved_OnItemRemoved)
        AddHandler xObserved.OnItemReplaced, New ObservedCollection(Of PathItem).ObservedCollectionReplaceDelegate(AddressOf xObserved_OnItemReplaced)

        ' Reset after wiring so the control starts in the unchanged state; setting False does not
        ' raise ListChanged.
        CollectionChanged = False

    End Sub

#Region "Get_xaml_datas"

    Private Sub GetDataProviderFields(ObjDataPath As DatasPaths)
        XmlFullFileName = ObjDataPath.XmlFullFileName
    End Sub

#End Region

    Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    Private Sub NotifyPropertyChanged([property] As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs([property]))
    End Sub

#Region "Observed Collection"

    ''' <summary>
    ''' Each observer handler records which kind of change happened, then sets CollectionChanged,
    ''' which also raises ListChanged.
    ''' </summary>
    Private Sub xObserved_OnItemReplaced(ByVal aSender As ObservableCollection(Of PathItem), ByVal aIndex As Integer, ByVal aOldItem As PathItem, ByVal aNewItem As PathItem)
        _CollectionChangedStatus = ObservedRaisonStatus.OnItemReplaced
        CollectionChanged = True
    End Sub

    Private Sub xObserved_OnItemRemoved(ByVal aSender As ObservableCollection(Of PathItem), ByVal aIndex As Integer, ByVal aItem As PathItem)
        _CollectionChangedStatus = ObservedRaisonStatus.OnItemRemoved
        CollectionChanged = True
    End Sub

    Private Sub xObserved_OnItemMoved(ByVal aSender As ObservableCollection(Of PathItem), ByVal aOldIndex As Integer, ByVal aNewIndex As Integer, ByVal aItem As PathItem)
        _CollectionChangedStatus = ObservedRaisonStatus.OnItemMoved
        CollectionChanged = True
    End Sub

    Private Sub xObserved_OnItemAdded(ByVal aSender As ObservableCollection(Of PathItem), ByVal aIndex As Integer, ByVal aItem As PathItem)
        _CollectionChangedStatus = ObservedRaisonStatus.OnItemAdded
        CollectionChanged = True
    End Sub

    Private Sub xObserved_OnCleared(ByVal aSender As ObservableCollection(Of PathItem))
        _CollectionChangedStatus = ObservedRaisonStatus.OnCleared
        CollectionChanged = True
    End Sub

#End Region

#Region "Properties"

    Public Property FindCurrentFolder As Boolean
        Get
            Return m_FindCurrentFolder
        End Get
        Set(value As Boolean)
            m_FindCurrentFolder = value
            NotifyPropertyChanged("FindCurrentFolder")
        End Set
    End Property
    Private m_FindCurrentFolder As Boolean


    ''' <summary>
    ''' Set without a PropertyChanged notification; BtnAddItem_Click reads it at click time as the
    ''' folder where the search starts.
    ''' </summary>
    Public Property DefaultFamilyPath As String
        Get
            Return m_DefaultFamilyPath
        End Get
        Set(value As String)
            m_DefaultFamilyPath = value
        End Set
    End Property
    Private m_DefaultFamilyPath As String

    ''' <summary>
    ''' Items datas XML read only
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ListItems As ObservableCollection(Of PathItem)
        Get
            Return _ListItems
        End Get
    End Property
    ''' <summary>
    ''' Item datas changed
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ItemChanged As Boolean
        Get
            Return _ItemChanged
        End Get
    End Property

    ''' <summary>
    ''' Collection items data changed
    ''' Bound to window close event (if datacgange,display a message box to confirm close)
    ''' Use dependency property CollectionChanged to bind event close
    ''' Variable _CollectionChangedStatus content detail of last changes 
    ''' </summary>
    ''' <returns></returns>
    Public Property CollectionChanged As Boolean
        Get
            ' Backed by a dependency property so XAML bindings can observe it, while the setter
            ' below adds the ListChanged event.
            Return CBool(GetValue(CollectionChangedProperty))
        End Get
        Set(ByVal value As Boolean)
            SetValue(CollectionChangedProperty, value)
            ' Only a True value raises ListChanged, so clearing the flag after a save or at
            ' construction stays silent.
            If value = True Then
                RaiseEvent ListChanged(Me)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Items filtered collection view
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property CollectionView As ListCollectionView
        Get
            Return _CollectionView
        End Get
    End Property

    Public ReadOnly Property ListPathItemFiltered() As List(Of PathItem)
        Get
            ' Snapshot of the items that currently pass the view's filter, in view order; later
            ' changes to the view do not affect the returned list.
            Return _CollectionView.Cast(Of PathItem)().ToList()
        End Get
    End Property

    Public ReadOnly Property ListPathsFiltered() As List(Of String)
        Get
            Dim xReturn As New List(Of String)
            ' With nothing visible the result is an empty list rather than Nothing.
            If ListPathItemFiltered.Count > 0 Then
                For Each xPathItem As PathItem In ListPathItemFiltered
                    xReturn.Add(xPathItem.FamilyFullPath)
                Next
            End If
            Return xReturn
        End Get
    End Property

#Region "Dependencies properties"
    Public Property TreeNodePath As String
        Get
            Return GetValue(TreeNodePathProperty).ToString()
        End Get
        Set(ByVal value As String)
            SetValue(TreeNodePathProperty, value)
        End Set

    End Property

    Public Property Filter As String
        Get
            Return GetValue(FilterProperty).ToString()
        End Get
        Set(ByVal value As String)
            ' Setting the text also installs the Contains predicate, which makes the view
            ' re-evaluate every item, then selects the first match if any remain.
            SetValue(FilterProperty, value)
            _CollectionView.Filter = AddressOf Contains
            FilterOn = True
            If _CollectionView.Count > 0 Then
                PathsListBox.SelectedIndex = 0
            End If

        End Set
    End Property

    Public Property FilterOn As Boolean
        Get
            Return CBool(GetValue(FilterOnProperty))
        End Get
        Set(ByVal value As Boolean)
            SetValue(FilterOnProperty, value)
        End Set
    End Property

#End Region

    Public Property XmlDatasViewSource As CollectionViewSource
        Get
            Return _XmlDatasViewSource
        End Get
        Set(value As CollectionViewSource)
            _XmlDatasViewSource = value
        End Set
    End Property

    Public Property XmlFullFileName As String
        Get
            Return _XmlFullFileName
        End Get
        Set(value As String)
            _XmlFullFileName = value
        End Set
    End Property

#End Region

#Region "Filter"
    Public Function Contains(ByVal [Item] As Object) As Boolean
        ' An item passes only when its Id equals the Filter text; under Option Compare Text the
        ' match ignores case, so a Filter of "abc" keeps an item with Id "ABC".
        If TryCast(Item, PathItem).Id = Filter Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The signature fits a DependencyPropertyChanged handler; it rebinds _CollectionView to the
    ''' default view of RootElement's DataContext and applies the Id filter to it.
    ''' </summary>
    Public Sub ItemsFilter(ByVal sender As Object, ByVal args As DependencyPropertyChangedEventArgs)
        _CollectionView = CollectionViewSource.GetDefaultView(RootElement.DataContext)

        ' set the filter
        _CollectionView.Filter = AddressOf Contains

        Dim Cout As Integer = _CollectionView.Count

    End Sub
#End Region

#Region "Area Details"

    <Category("Behavior")>
    Property IsAreaExpanded As Boolean
        Get
            Return GetValue(IsAreaExpandedProperty)
        End Get
        Set(ByVal value As Boolean)
            SetValue(IsAreaExpandedProperty, value)
        End Set
    End Property

    Private Sub BtnToggleArea_Click(sender As Object, e As RoutedEventArgs)
        ' The animation starts first and the flag flips afterwards; AnimateArea's first frame runs
        ' on a later render pass, so its final snap reads the flipped value as the target state.
        If IsAreaExpanded = True Then
            CollapseArea()
        Else
            ExpandArea()
        End If
        IsAreaExpanded = Not (IsAreaExpanded)
    End Sub

#Region "Animate collapse/expand area Details"
    Private Sub CollapseArea()
        AreaTimer = 0
        AreaPreviousWidth = AreaDetail.ActualWidth
        ' The delta is signed: collapsing from 300 gives 31 - 300 = -269, so widths shrink toward
        ' 31.
        AreaDelta = Area_DETAIL_COLLAPSED_SIZE - AreaDetail.ActualWidth
        ' CompositionTarget.Rendering fires once per rendered frame, so AnimateArea runs once per
        ' frame until it unsubscribes.
        AddHandler CompositionTarget.Rendering, AddressOf AnimateArea
    End Sub

    Private Sub ExpandArea()
        AreaTimer = 0
        AreaPreviousWidth = AreaDetail.ActualWidth
        AreaDelta = Area_DETAIL_EXPANDED_SIZE - AreaDetail.ActualWidth
        AddHandler CompositionTarget.Rendering, AddressOf AnimateArea
    End Sub

    Private Sub AnimateArea(sender As Object, e As EventArgs)
        ' Frames 0 to 19 set eased widths; on frame 20 the handler detaches and snaps to the exact
        ' target width, so rounding in the easing cannot leave the pane at an odd size.
        If AreaTimer = Area_ANIMATE_MAXTIME Then
            RemoveHandler CompositionTarget.Rendering, AddressOf AnimateArea
            If IsAreaExpanded = True Then
                AreaDetail.Width = New GridLength(Area_DETAIL_EXPANDED_SIZE, GridUnitType.Pixel)
            Else
                AreaDetail.Width = New GridLength(Area_DETAIL_COLLAPSED_SIZE, GridUnitType.Pixel)
            End If
        Else
            ' Collapsing from 300 over 20 frames: at frame 10 the width is -269 × 0.25 + 300 =
            ' 232.75, at frame 19 about 57.2, then the snap gives 31.
            AreaDetail.Width = New GridLength(EaseInQuad(AreaTimer, AreaPreviousWidth, AreaDelta, Area_ANIMATE_MAXTIME), GridUnitType.Pixel)
            AreaTimer += 1
        End If
        ' Visibility follows the flag that the toggle already flipped, so the detail content hides
        ' at the start of a collapse and shows at the start of an expand.
        DetailDockPanel.Visibility = VisibilityConverter()
        SaveDataButton.Visibility = VisibilityConverter()
    End Sub

    Private Function EaseInQuad(time As Double, startVal As Double, NewVal As Double, duration As Double) As Double
        ' Quadratic ease-in: NewVal is the total change, not the target, so the result is startVal
        ' plus change × (time/duration)²; it starts slowly and speeds up.
        time /= duration
        Return NewVal * time * time + startVal
    End Function
#End Region

    Private Sub AreasSplitter_DragCompleted(sender As Object, e As System.Windows.Controls.Primitives.DragCompletedEventArgs)
        ' A splitter drag that leaves the pane at 31 pixels or less counts as collapsed, which
        ' keeps the toggle button and the content visibility consistent with what the user
        ' dragged.
        If AreaDetail.ActualWidth <= Area_DETAIL_COLLAPSED_SIZE Then
            IsAreaExpanded = False
        Else
            IsAreaExpanded = True
        End If
        DetailDockPanel.Visibility = VisibilityConverter()
    End Sub

    Private Function VisibilityConverter() As Visibility
        If IsAreaExpanded = True Then
            Return Visibility.Visible
        Else
            ' Hidden keeps the panel's layout space, unlike Collapsed, so the grid column width
            ' alone decides the size of the area.
            Return Visibility.Hidden
        End If
    End Function

#End Region

#Region "Items Datas"

    Private Sub ViewChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim FilteredView As ListCollectionView = sender
        ' True while the view holds an item created by AddNewItem that is not yet committed or
        ' cancelled.
        _ItemChanged = FilteredView.IsAddingNew
    End Sub

    Private Function LoadXmlDatas() As ObservableCollection(Of PathItem)

        _AppPath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
        ' The file is looked up in an XmlDatas folder next to the executing assembly, and this
        ' overwrites _XmlFullFileName, which SaveXmlDatas later uses.
        _XmlFullFileName = Path.Combine(_AppPath, "XmlDatas\DataFamilyPaths.xml")

        Dim xUri As New Uri(_XmlFullFileName)

        Dim xCount As Integer = 0
        Dim xDoc As XDocument = XDocument.Load(_XmlFullFileName)
        Dim xListItems As New ObservableCollection(Of PathItem)
        ' Expects the document's first node to be the root element; a leading comment or
        ' processing instruction would make this cast fail.
        Dim Root As XElement = xDoc.FirstNode()
        For Each FamilyPath In Root.Elements("NodeFamilyPath")
            Dim Node As XElement = FamilyPath.FirstNode()
            ' Each NodeFamilyPath takes its Id from its first attribute; a missing FamilyBasePath,
            ' FamilyVersion, FamilyFolder or FamilyFullPath child throws because Element returns
            ' Nothing.
            Dim xId As String = FamilyPath.FirstAttribute.Value
            Dim xFamilyBasePath As String = FamilyPath.Element("FamilyBasePath").Value
            xListItems.Add(New PathItem(xCount, xId, FamilyPath.Element("FamilyBasePath").Value, FamilyPath.Element("FamilyVersion").Value, FamilyPath.Element("FamilyFolder").Value, FamilyPath.Element("FamilyFullPath").Value))
            ' xCount gives each item a sequential index starting at 0, in document order.
            xCount += 1
        Next

        Return xListItems

    End Function

    Public Sub SaveXmlDatas()

        ' Saves the full unfiltered collection, not just the items the view currently shows.
        DatasTools.SaveXmlDatas(_XmlFullFileName, _ListItems)
    End Sub

    Private Sub XmlDataChanged()

    End Sub
#End Region

#Region "Selection List Item"

    Private Sub btnSelectLast_Click(sender As Object, e As RoutedEventArgs)
        ' With an empty list this sets -1, which clears the selection.
        PathsListBox.SelectedIndex = PathsListBox.Items.Count - 1
    End Sub

    Private Sub btnSelectNext_Click(sender As Object, e As RoutedEventArgs)
        SelectNextItem()
    End Sub

    Private Sub SelectNextItem()
        ' Moves forward with wrap-around: with 5 items, index 2 goes to 3, index 4 wraps to 0, and
        ' no selection (-1) also gives 0.
        Dim iSelected As Integer = 0
        _SelectedIndex = PathsListBox.SelectedIndex
        If PathsListBox.SelectedIndex >= 0 Then
            If PathsListBox.SelectedIndex < (PathsListBox.Items.Count - 1) Then
                iSelected = _SelectedIndex + 1
            End If
        End If
        PathsListBox.SelectedIndex = iSelected
    End Sub

    Private Sub btnSelectPrevious_Click(sender As Object, e As RoutedEventArgs)
        SelectPreviousItem()
    End Sub

    Private Sub SelectPreviousItem()
        Dim iSelected As Integer = 0
        _SelectedIndex = PathsListBox.SelectedIndex
        ' Moves backward with wrap-around: index 0 or no selection goes to the last item; with an
        ' empty list this sets -1.
        If PathsListBox.SelectedIndex <= 0 Then
            iSelected = PathsListBox.Items.Count - 1
        Else
            iSelected = _SelectedIndex - 1
        End If
        PathsListBox.SelectedIndex = iSelected
    End Sub

    Private Sub btnSelectCSharp_Click(sender As Object, e As RoutedEventArgs)
        For Each item In PathsListBox.Items
            If TypeOf item Is PathItem Then
                ' String.Contains is an ordinal comparison, so Option Compare Text does not apply
                ' here and the "C#" match is case-sensitive; only the first matching item is
                ' selected.
                If TryCast(item, PathItem).FamilyBasePath.Contains("C#") Then
                    PathsListBox.SelectedItem = item
                    Exit For
                End If
            End If
        Next
    End Sub

    Private Sub btnSelectAll_Click(sender As Object, e As RoutedEventArgs)
        For Each item In PathsListBox.Items
            ' Adding to SelectedItems requires a list box selection mode other than Single, where
            ' WPF refuses the addition.
            PathsListBox.SelectedItems.Add(item)
        Next
    End Sub
#End Region

#Region "Buttons find and add path"

    Private Sub BtnFindPath_Click(sender As Object, e As RoutedEventArgs)
        Dim xPath As PathItem = _CollectionView.CurrentItem
        ' The folder search starts at the drive root unless the option box is enabled and checked
        ' and an item is selected, in which case it starts at that item's folder; And evaluates
        ' all three conditions.
        Dim StartPath As String = "C:\"
        If CkFindCurrentFolder.IsEnabled = True And CkFindCurrentFolder.IsChecked = True And PathsListBox.SelectedItem IsNot Nothing Then
            StartPath = DirectCast(PathsListBox.SelectedItem, PathItem).FamilyFullPath
        End If

        Dim Canceled As Boolean = False
        Dim xResult As String = DatasTools.FindPath(Canceled, StartPath)

        ' The result is applied only when Canceled stays False and the view has a current item.
        If Canceled = False AndAlso xPath IsNot Nothing Then
            ' Choosing the same folder again changes nothing; with Option Compare Text a path that
            ' differs only in letter case also counts as the same.
            If Not CType(_CollectionView.CurrentItem, PathItem).FamilyFullPath = xResult Then
                _ItemChanged = True
                ' Changing an item's fields raises no collection event, so the status and
                ' CollectionChanged are set here instead of by the observer handlers.
                _CollectionChangedStatus = ObservedRaisonStatus.OnItemModified
                xPath = DatasTools.GetFormatedPathItem(xPath, xResult)
                SetListeFiles()
                CollectionChanged = True
                ' Refreshing the list box's view makes it redisplay the item with its updated
                ' path.
                CType(PathsListBox.Items, CollectionView).Refresh()
            End If
        End If
    End Sub

    Private Sub btnShowSelectedItem_Click(sender As Object, e As RoutedEventArgs)
        For Each xItem In PathsListBox.SelectedItems
            MessageBox.Show(TryCast(xItem, PathItem).FamilyBasePath)
        Next
    End Sub

    Private Sub BtnRemoveSelectedItem_Click(sender As Object, e As RoutedEventArgs)
        _SelectedIndex = PathsListBox.SelectedIndex
        ' At least one item always remains: removal happens only when the list holds more than
        ' one.
        If _ListItems.Count > 1 Then
            _ListItems.Remove(PathsListBox.SelectedItem)
            ' Selection then moves through SelectNextItem, which picks the first item when nothing
            ' is selected after the removal.
            SelectNextItem()
        End If
    End Sub

    Private Sub BtnRemoveLastItem_Click(sender As Object, e As RoutedEventArgs)
        If _CollectionView.Filter Is Nothing Then
            ' Without a filter, the last visible position is used directly as an index into
            ' _ListItems.
            Dim xIndexLast As Integer = PathsListBox.Items.Count - 1
            If xIndexLast >= 0 Then _ListItems.RemoveAt(xIndexLast)
            PathsListBox.SelectedIndex = PathsListBox.Items.Count - 1
        Else
            ' With a filter on, the last visible item is removed through the view, which removes
            ' it from _ListItems, and only when more than one item is visible.
            If _CollectionView.Count > 1 Then
                Dim xLastItem = _CollectionView.GetItemAt(_CollectionView.Count - 1)
                _CollectionView.Remove(xLastItem)
            End If
        End If

    End Sub

    Private Sub BtnAddItem_Click(sender As Object, e As RoutedEventArgs)
        If PathsListBox.Items IsNot Nothing Then
            Dim StartPath = DefaultFamilyPath
            Dim xPath As PathItem = _CollectionView.CurrentItem
            ' Same start-folder rule as BtnFindPath_Click, except the fallback is
            ' DefaultFamilyPath and the check uses the view's current item instead of the list box
            ' selection.
            If CkFindCurrentFolder.IsEnabled = True And CkFindCurrentFolder.IsChecked = True And xPath IsNot Nothing Then
                StartPath = DirectCast(PathsListBox.SelectedItem, PathItem).FamilyFullPath
            End If
            Dim Canceled As Boolean = False
            Dim xResult As String = DatasTools.FindPath(Canceled, StartPath)
            If Canceled = False Then
                ' The current Filter text is passed as the sGuid argument of the new entry, and
                ' the new last item is then selected.
                AddNewPath(Filter, xResult)
                PathsListBox.SelectedIndex = PathsListBox.Items.Count - 1
            End If
        End If
    End Sub

    Public Function AddNewPath(sGuid As String, FamilyFullPath As String) As PathItem
        Dim xPath As PathItem = Nothing
        Try
            xPath = DatasTools.NewPathItem(sGuid, FamilyFullPath)
            ' AddNewItem places the view in the adding state (IsAddingNew) until CommitNew; the
            ' commit adds the item to _ListItems, which the observer reports as OnItemAdded.
            _CollectionView.AddNewItem(xPath)
            _CollectionView.CommitNew()
        Catch ex As Exception
            Dim xMsg As String = "Une erreur c'est produite lors de la création d'un nouvel enregistrement !." + vbNewLine + ex.Message
            ' Any failure is shown in an error box and not rethrown; the caller gets Nothing if
            ' NewPathItem failed, or the new item if the add through the view failed.
            ShowMessageError(xMsg, "AddNewPath")
        End Try
        Return xPath
    End Function

    Private Sub PathsListBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        Dim xPath As PathItem = _CollectionView.CurrentItem
        ' The file list is refreshed only when an item is selected.
        If Not PathsListBox.SelectedItem Is Nothing Then
            SetListeFiles()
        End If
    End Sub

    Private Sub SetListeFiles()
        If Not PathsListBox.SelectedItem Is Nothing Then
            Dim Path = TryCast(PathsListBox.SelectedItem, PathItem).FamilyFullPath
            ' If the folder does not exist, the previous file list stays on screen.
            If Directory.Exists(Path) Then
                ' Only file names are shown, without their directory, for files matching *.rfa in
                ' that folder alone (subfolders are not searched).
                Dim fileList = Directory.GetFiles(Path, "*.rfa")
                Dim fileListNames As New List(Of String)
                For Each xFile In fileList
                    fileListNames.Add(System.IO.Path.GetFileName(xFile))
                Next xFile
                ListeRfaFiles.ItemsSource = fileListNames
            End If

        Else
            ListeRfaFiles.Items.Clear()
        End If

    End Sub

#End Region

#Region "Fields events"

    Private Sub PathFieldsSourceUpdated(sender As Object, e As DataTransferEventArgs)

    End Sub

#End Region

#Region "Buttons refresh and filter"

    Private Sub BtnRefreshDatas_Click(sender As Object, e As RoutedEventArgs)
        Dim xCout As Integer
        xCout = _CollectionView.Count
        ' Reassigning the predicate makes the view re-run Contains against the current Filter
        ' text.
        _CollectionView.Filter = AddressOf Contains
    End Sub

    Private Sub ToggleButton_Checked(sender As Object, e As RoutedEventArgs)
        If _CollectionView IsNot Nothing Then
            ' Checking the toggle removes an active filter and marks FilterOn False; if no filter
            ' was set, it only sets FilterOn True.
            If _CollectionView.Filter IsNot Nothing Then
                _CollectionView.Filter = Nothing
                FilterOn = False
            Else
                FilterOn = True
            End If
        End If
    End Sub

    Private Sub ToggleButton_UnChecked(sender As Object, e As RoutedEventArgs)
        If _CollectionView IsNot Nothing Then
            If _CollectionView.Filter Is Nothing Then
                ' Unchecking the toggle reinstalls the Id filter if none is set; FilterOn ends up
                ' True either way.
                _CollectionView.Filter = AddressOf Contains
                FilterOn = True
            Else
                FilterOn = True
            End If
        End If
    End Sub
#End Region

    Private Sub SaveDatas_Click(sender As Object, e As RoutedEventArgs)
        ' The changed flag clears only when DatasTools reports a successful save, so a failed save
        ' keeps the pending-changes state.
        If DatasTools.SaveXmlDatas(_XmlFullFileName, _ListItems) Then CollectionChanged = False
    End Sub

    Private Function ShowMessageError(Message As String, Caption As String) As MessageBoxResult
        Dim button As MessageBoxButton = MessageBoxButton.OK
        Dim icon As MessageBoxImage = MessageBoxImage.Error
        Dim result As MessageBoxResult = MessageBoxResult.OK
        Dim [option] As MessageBoxOptions = MessageBoxOptions.None
        ' Shows a modal box with an OK button and an error icon and returns the button the user
        ' chose.
        Return MessageBox.Show(Message, Caption, button, icon, result, [option])
    End Function

End Class
