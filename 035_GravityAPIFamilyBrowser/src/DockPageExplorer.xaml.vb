' Code-behind for a Revit dockable pane that lists families and their symbols in an Infragistics
' XamDataGrid and passes user actions on to Revit through an ExternalEvent. The category buttons,
' the history toggle and the grid events update filter state held in fields: category, API-type
' list, manufacturer list and selected element id. Public properties and the shared instance
' expose that state. Each action clears the collection bound to the grid, then MakeRequest records
' a request on the handler and raises the event, so the actual work runs later in Revit's API
' context. Option Compare Text makes string comparisons in this file case-insensitive, including
' the Select Case on button names.
Option Compare Text

Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Infragistics.Windows.DataPresenter
Imports System.Collections.ObjectModel

Imports System.Windows
Imports System.Windows.Controls


Partial Public Class DockPageExplorer
    Implements IDockablePaneProvider, IDisposable

#Region "Properties"

    ''' <summary>
    ''' Instance.
    ''' </summary>
    Public Shared Property DockPageExplorerClass() As DockPageExplorer
        Get
            Return m_DockPageExplorerClass
        End Get
        Set(value As DockPageExplorer)
            m_DockPageExplorerClass = value
        End Set
    End Property
    ''' <summary>
    ''' Public as well as wrapped by the shared property. The constructor overwrites it, so it
    ''' always points to the most recently constructed pane.
    ''' </summary>
    Public Shared m_DockPageExplorerClass As DockPageExplorer

    ''' <summary>
    ''' Donnees de la famille.
    ''' </summary>
    Public Property CollectionDataFamily() As ObservableCollection(Of DataFamilyItem)
        Get
            Return Me.m_CollectionDataFamily
        End Get
        Set
            Me.m_CollectionDataFamily = Value
        End Set
    End Property
    ''' <summary>
    ''' The constructor assigns the ViewModel's DataFamily collection here, so this is the same
    ''' object the grid displays, and calling Clear on it empties the grid immediately.
    ''' </summary>
    Private m_CollectionDataFamily As ObservableCollection(Of DataFamilyItem)

    ''' <summary>
    ''' Nom de la catégorie.
    ''' </summary>
    Public Property CategoryName() As String
        Get
            Return Me.m_CategoryName
        End Get
        Set
            Me.m_CategoryName = Value
        End Set
    End Property
    Private m_CategoryName As String

    ''' <summary>
    ''' Nom de la catgéorie type BuiltIn.
    ''' </summary>
    Public Property BuiltInCategoryName() As String
        Get
            Return Me.m_BuiltInCategoryName
        End Get
        Set
            Me.m_BuiltInCategoryName = Value
        End Set
    End Property
    Private m_BuiltInCategoryName As String


    ''' <summary>
    ''' Id de l'élément à placer.
    ''' </summary>
    Public ReadOnly Property ElementIdSelected() As Integer
        Get
            Return Me.m_ElementIdSelected
        End Get
    End Property
    ''' <summary>
    ''' Written by PlaceSymbol and EditFamily just before they raise the matching request, so it
    ''' holds the id of the last item acted on, not the current grid selection.
    ''' </summary>
    Private m_ElementIdSelected As Integer

    ''' <summary>
    ''' Filtres.
    ''' </summary>
    Public Property FilterBuiltInCategory() As BuiltInCategory
        Get
            Return Me.m_FilterBuiltInCategory
        End Get
        Set
            Me.m_FilterBuiltInCategory = Value
        End Set
    End Property
    ''' <summary>
    ''' Starts as OST_PipeFitting to match the default view, and is set to INVALID when the button
    ''' for all other elements is chosen.
    ''' </summary>
    Private m_FilterBuiltInCategory As BuiltInCategory
    ''' <summary>
    ''' Document.
    ''' </summary>
    Public Property ActiveDocument() As Document
        Get
            Return Me.m_ActiveDocument
        End Get
        Set
            Me.m_ActiveDocument = Value
        End Set
    End Property
    Private m_ActiveDocument As Document

    ''' <summary>
    ''' Type API Famille.
    ''' </summary>
    Public Property ApiTypeFilter() As List(Of String)
        Get
            Return Me.m_ApiTypeFilter
        End Get
        Set
            Me.m_ApiTypeFilter = Value
        End Set
    End Property
    ''' <summary>
    ''' Holds BuiltInApiType names as strings. ALL is the default, and only the two plumbing-fixture
    ''' buttons narrow it.
    ''' </summary>
    Private m_ApiTypeFilter As List(Of String)

    ''' <summary>
    ''' Fabricant.
    ''' </summary>
    Public Property FabricantsFilter() As List(Of String)
        Get
            Return Me.m_FabricantsFilter
        End Get
        Set
            Me.m_FabricantsFilter = Value
        End Set
    End Property
    ''' <summary>
    ''' An empty list means no manufacturer restriction is set. Only the two plumbing-fixture
    ''' buttons add names to it.
    ''' </summary>
    Private m_FabricantsFilter As List(Of String)

    ''' <summary>
    ''' Type du bouton.
    ''' </summary>
    Public Property BtnTypeFilter() As TypeFilter
        Get
            Return Me.m_BtnTypeFilter
        End Get
        Set
            Me.m_BtnTypeFilter = Value
        End Set
    End Property
    ''' <summary>
    ''' Not set in the constructor, so it keeps the enum's default value until a category button is
    ''' clicked.
    ''' </summary>
    Private m_BtnTypeFilter As TypeFilter

    ''' <summary>
    ''' Handles everything related to Revit API external event.
    ''' </summary>
    Private m_ExEvent As ExternalEvent

    ''' <summary>
    ''' Handles all events of the external event.
    ''' </summary>
    Private m_Handler As ExternalEvent_Explorer

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Add-in custom dockable pane constructor.
    ''' </summary>
    ''' <param name="Handler">The ExternalEvent handler.</param>
    Public Sub New(ByRef ExEvent As ExternalEvent, ByVal Handler As ExternalEvent_Explorer)

        InitializeComponent()
        ' Registers this pane as the shared instance before any other setup runs.
        DockPageExplorerClass = Me
        ' Adds the .NET DataContext to the WPF component.
        DataContext = Me

        ' Initializes the member ExternalEvent.
        Me.m_ExEvent = ExEvent
        ' MakeRequest needs both the event and its handler, so every request path depends on these
        ' two assignments.
        Me.m_Handler = Handler

        ' The initial filter state matches what the pipe-fitting button sets. The Categorie column
        ' is hidden because all rows share one category.
        Me.m_FilterBuiltInCategory = BuiltInCategory.OST_PipeFitting
        CType(XamGrid.FieldLayouts(0).Fields("Categorie"), FieldItem).Visibility = Visibility.Collapsed

        ' The grid must have its own ViewModel DataContext. If it inherited the page's DataContext
        ' (Me), this CType would throw InvalidCastException.
        Me.m_CollectionDataFamily = (CType(XamGrid.DataContext, ViewModel)).DataFamily

        ' Initialise le filter API
        Me.m_ApiTypeFilter = New List(Of String)
        ' Starts with the ALL API type so that nothing is excluded by API type.
        Me.m_ApiTypeFilter.Add(BuiltInApiType.ALL.ToString)

        ' Construire liste de fabricants
        Me.m_FabricantsFilter = New List(Of String)

    End Sub
#End Region

#Region "Methods"
    Friend Shared Sub OnMouseDoubleClick(sender As Object, e As RoutedEventArgs)
        ' Shows a fixed message box and does nothing else.
        MessageBox.Show("Ceci est appelé avant le gestionnaire de classe On * sur UIElement")
    End Sub

    ''' <summary>
    ''' Makes a request.
    ''' </summary>
    ''' <param name="request"></param>
    Private Sub MakeRequest(request As RequestId_Explorer)

        ' The request is recorded before Raise. Raise only queues the external event, so the
        ' handler must find the request already stored when Revit runs it.
        m_Handler.Request.Make(request)
        m_ExEvent.Raise()

    End Sub

    ''' <summary>
    ''' Enable the control to work.
    ''' </summary>
    ''' <param name="Enabled"></param>
    ''' <remarks></remarks>
    Public Sub EnabledControl(ByVal Enabled As Boolean)

        ' Disabling MainGrid disables every child control at once, including the buttons and the
        ' data grid.
        MainGrid.IsEnabled = Enabled

    End Sub

    ''' <summary>
    ''' Enable the control to work.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub WakeUp()
        EnabledControl(True)
    End Sub

    ''' <summary>
    ''' Supprime tous les filtres.
    ''' </summary>
    Public Sub ClearAllFilter()
        ' Removes only the record filters the user set on the grid. Other customizations are kept.
        XamGrid.ClearCustomizations(CustomizationType.RecordFilters)
    End Sub

    ''' <summary>
    ''' Permet de deplier un header si on le selectionne.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub XamGrid_SelectedItemsChanged(sender As Object, e As Infragistics.Windows.DataPresenter.Events.SelectedItemsChangedEventArgs)
        ' ActiveRecord can be Nothing when the selection is cleared, so nothing is expanded in
        ' that case.
        If (TryCast(sender, XamDataGrid)).ActiveRecord IsNot Nothing Then

            Dim HeaderSelected As Record = (TryCast(sender, XamDataGrid)).ActiveRecord
            ' Selecting a header row that has children opens it, which saves a separate click on
            ' its expander.
            If HeaderSelected.HasChildren = True Then HeaderSelected.IsExpanded = True
        End If
    End Sub

    ''' <summary>
    ''' Interdit la saisie dans les cellules.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub XamGrid_RecordActivated(sender As Object, e As Infragistics.Windows.DataPresenter.Events.RecordActivatedEventArgs)
        ' Leaving Handled False lets the grid carry on with its normal activation handling.
        e.Handled = False
        If (TryCast(sender, XamDataGrid)).ActiveRecord IsNot Nothing Then
            Dim RecordSelected As Object = (TryCast(e.Record, DataRecord)).DataItem
            ' The Edit button follows the activated row: it is enabled only for a family row whose
            ' IsEditable is True. Symbol rows and any other rows disable it.
            If TypeOf RecordSelected Is DataFamilyItem Then
                Dim o = TryCast(RecordSelected, DataFamilyItem)
                BtnEdit.IsEnabled = o.IsEditable
            Else
                BtnEdit.IsEnabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Historique.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToggleHistory_Checked(sender As Object, e As RoutedEventArgs) Handles ToggleHistory.Checked
        ' The old rows are cleared before the request so that history results are not mixed with
        ' the previous listing. The unchecked handler below does the same for a normal refresh.
        Me.CollectionDataFamily.Clear()
        MakeRequest(RequestId_Explorer.GetHistory)
    End Sub
    Private Sub ToggleHistory_UnCheched(sender As Object, e As RoutedEventArgs) Handles ToggleHistory.Unchecked
        Me.CollectionDataFamily.Clear()
        MakeRequest(RequestId_Explorer.Refresh)
    End Sub

    ''' <summary>
    ''' Expand all headers.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnExpandAll_Click(sender As Object, e As RoutedEventArgs) Handles BtnExpandAll.Click
        Me.XamGrid.Records.DataPresenter.Records.ExpandAll(True)
    End Sub

    ''' <summary>
    ''' Not expand all headers.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnNotExpand_Click(sender As Object, e As RoutedEventArgs) Handles BtnNotExpand.Click
        Me.XamGrid.Records.DataPresenter.Records.CollapseAll(True)
    End Sub

    ''' <summary>
    ''' Place un symbole sélectionné.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnPlaceSymbol_Click(sender As Object, e As RoutedEventArgs) Handles BtnPlaceSymbol.Click
        PlaceSymbol()
    End Sub

    ''' <summary>
    ''' Rafraichit les données.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnRefresh_Click(sender As Object, e As RoutedEventArgs) Handles BtnRefresh.Click
        RefreshDatas()
    End Sub

    ''' <summary>
    ''' Rafraichit les données.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshDatas()
        ' The same sequence as the toggle handlers: clear, then ask for history or a full refresh
        ' depending on the toggle's current state.
        Me.CollectionDataFamily.Clear()
        If ToggleHistory.IsChecked = True Then
            MakeRequest(RequestId_Explorer.GetHistory)
        Else
            MakeRequest(RequestId_Explorer.Refresh)
        End If
    End Sub

    ''' <summary>
    ''' Place l'element dans le projet.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub Symbol_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        PlaceSymbol()
    End Sub

    Public Sub Family_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ' Toggles the image size between 60 and 40, and keeps the row height 10 above the image.
        ' For example, size 60 becomes 40 with a row height of 50. Any other size, such as 40,
        ' becomes 60 with a row height of 70.
        Dim ImageSize As Double = (CType(XamGrid.DataContext, ViewModel)).ImageSize
        Dim ImageRowSize As Double = (CType(XamGrid.DataContext, ViewModel)).ImageRowSize
        Dim newSize As Double
        If ImageSize = 60 Then
            newSize = 40
            CType(XamGrid.DataContext, ViewModel).ImageSize = newSize
            CType(XamGrid.DataContext, ViewModel).ImageRowSize = newSize + 10
        Else
            newSize = 60
            CType(XamGrid.DataContext, ViewModel).ImageSize = newSize
            CType(XamGrid.DataContext, ViewModel).ImageRowSize = newSize + 10
        End If
    End Sub

    ''' <summary>
    ''' Place un symbole sélectionné.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PlaceSymbol()
        ' Placement goes ahead only when the list has rows, an item is selected and that item is a
        ' DataSymbolItem. Selecting a family row or a header does nothing here.
        If Me.m_CollectionDataFamily.Count > 0 Then
            If XamGrid.SelectedDataItem IsNot Nothing Then

                Dim SelectedItem As Object = XamGrid.SelectedDataItem
                If TypeOf SelectedItem Is DataSymbolItem Then
                    Dim ps As DataSymbolItem = TryCast(SelectedItem, DataSymbolItem)
                    m_ElementIdSelected = CInt(ps.ElementId)
                    ' The status text is set before the request because the placement itself runs
                    ' later, when Revit processes the external event.
                    StatusText.Text = "Place le Symbole..."
                    MakeRequest(RequestId_Explorer.Place)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Methode filtre par type (bouton).
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnFilter_Click(sender As Object, e As RoutedEventArgs) Handles BtnPipeFitting.Click, BtnPipeAccessory.Click, BtnPlumbingFixture_Wc.Click, BtnPlumbingFixture_Pct.Click, BtnMechanicalEquipment.Click, BtnOtherElement.Click
        ' DirectCast assumes that only Buttons are wired to this handler. Any other sender would
        ' throw InvalidCastException.
        Dim BtnSender As Button = DirectCast(sender, Button)
        Dim msg As String = "Vous explorez la catégorie : "

        ' Récupère la catgéorie Bic associé au bouton.
        Select Case BtnSender.Name
            ' Matching is on the button's Name, compared case-insensitively. A name with no
            ' matching case leaves all filters unchanged, but the list is still cleared and
            ' reloaded below.
            Case "BtnPipeFitting"
                ' Each case replaces all three filter lists with new List instances rather than
                ' clearing them, so a list obtained earlier through a property keeps its old
                ' contents.
                Me.m_BtnTypeFilter = TypeFilter.PipeFitting
                StatusText.Text = msg & "Raccords de canalisation"
                Me.m_FilterBuiltInCategory = BuiltInCategory.OST_PipeFitting
                Me.m_ApiTypeFilter = New List(Of String)
                Me.m_ApiTypeFilter.Add(BuiltInApiType.ALL.ToString)
                Me.m_FabricantsFilter = New List(Of String)
                CType(XamGrid.FieldLayouts(0).Fields("Categorie"), FieldItem).Visibility = Visibility.Collapsed

            Case "BtnPipeAccessory"
                Me.m_BtnTypeFilter = TypeFilter.PipeAccessory
                StatusText.Text = msg & "Accessoires de canalisation"
                Me.m_FilterBuiltInCategory = BuiltInCategory.OST_PipeAccessory
                Me.m_ApiTypeFilter = New List(Of String)
                Me.m_ApiTypeFilter.Add(BuiltInApiType.ALL.ToString)
                Me.m_FabricantsFilter = New List(Of String)
                CType(XamGrid.FieldLayouts(0).Fields("Categorie"), FieldItem).Visibility = Visibility.Collapsed

            ' This case and the next both use OST_PlumbingFixtures. They differ only in the
            ' API-type filter (sanitary fixture versus construction element) and their status
            ' text, and both restrict to the same two spellings of one manufacturer name.
            Case "BtnPlumbingFixture_Wc"
                Me.m_BtnTypeFilter = TypeFilter.PlumbingFixture_Wc
                StatusText.Text = msg & "Appareils sanitaires"
                Me.m_FilterBuiltInCategory = BuiltInCategory.OST_PlumbingFixtures
                Me.m_ApiTypeFilter = New List(Of String)
                Me.m_ApiTypeFilter.Add(BuiltInApiType.ELM_SANITARY_FIXTURE.ToString)
                Me.m_FabricantsFilter = New List(Of String)
                Me.m_FabricantsFilter.Add("BelriRix")
                Me.m_FabricantsFilter.Add("BelriRix SA")
                CType(XamGrid.FieldLayouts(0).Fields("Categorie"), FieldItem).Visibility = Visibility.Collapsed

            Case "BtnPlumbingFixture_Pct"
                Me.m_BtnTypeFilter = TypeFilter.PlumbingFixture_Pct
                StatusText.Text = msg & "Eléments de construction"
                Me.m_FilterBuiltInCategory = BuiltInCategory.OST_PlumbingFixtures
                Me.m_ApiTypeFilter = New List(Of String)
                Me.m_ApiTypeFilter.Add(BuiltInApiType.ELM_CONSTRUCTION.ToString)
                Me.m_FabricantsFilter = New List(Of String)
                Me.m_FabricantsFilter.Add("BelriRix")
                Me.m_FabricantsFilter.Add("BelriRix SA")
                CType(XamGrid.FieldLayouts(0).Fields("Categorie"), FieldItem).Visibility = Visibility.Collapsed

            Case "BtnMechanicalEquipment"
                Me.m_BtnTypeFilter = TypeFilter.MechanicalEquipment
                StatusText.Text = msg & "équipements de génie climatiques"
                Me.m_FilterBuiltInCategory = BuiltInCategory.OST_MechanicalEquipment
                Me.m_ApiTypeFilter = New List(Of String)
                Me.m_ApiTypeFilter.Add(BuiltInApiType.ALL.ToString)
                Me.m_FabricantsFilter = New List(Of String)
                CType(XamGrid.FieldLayouts(0).Fields("Categorie"), FieldItem).Visibility = Visibility.Collapsed

            Case "BtnOtherElement"
                Me.m_BtnTypeFilter = TypeFilter.OtherElement
                StatusText.Text = "Vous explorez toutes les catégories..."
                ' INVALID stands in for "no single category" here, and the Categorie column is
                ' made visible because rows can now come from different categories.
                Me.m_FilterBuiltInCategory = BuiltInCategory.INVALID
                Me.m_ApiTypeFilter = New List(Of String)
                Me.m_ApiTypeFilter.Add(BuiltInApiType.ALL.ToString)
                Me.m_FabricantsFilter = New List(Of String)
                CType(XamGrid.FieldLayouts(0).Fields("Categorie"), FieldItem).Visibility = Visibility.Visible

        End Select

        ' After the filters change, the old rows no longer apply. The Edit button is disabled
        ' because the activated row disappears with them.
        Me.CollectionDataFamily.Clear()

        BtnEdit.IsEnabled = False

        ' Reloads in the mode chosen by the history toggle, using the new filters, in the same way
        ' as RefreshDatas.
        If ToggleHistory.IsChecked = True Then
            MakeRequest(RequestId_Explorer.GetHistory)
        Else
            MakeRequest(RequestId_Explorer.Refresh)
        End If
    End Sub

    ''' <summary>
    ''' Recherche le nom de la catégorie depuis un BuiltInCategory.
    ''' </summary>
    ''' <param name="doc"></param>
    ''' <param name="Bic"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetBuiltInCategoryName(ByVal doc As Document, ByVal Bic As BuiltInCategory) As String
        ' Returns the placeholder "..." when there is no document. Otherwise the name comes from
        ' the document's category settings.
        Dim catName = "..."
        If doc IsNot Nothing Then
            catName = doc.Settings.Categories(Bic).Name
        End If
        Return catName
    End Function

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Only suppresses finalization. No resources are released.
        GC.SuppressFinalize(Me)
    End Sub

    Public Sub SetupDockablePane(data As DockablePaneProviderData) Implements IDockablePaneProvider.SetupDockablePane
        ' Revit calls this to get the pane's content. The pane itself is the element shown, and it
        ' starts docked on the right.
        data.FrameworkElement = Me
        data.InitialState = New DockablePaneState()
        data.InitialState.DockPosition = DockPosition.Right
    End Sub

    Private Sub BtnEdit_click(sender As Object, e As RoutedEventArgs)
        EditFamily()
    End Sub
    Public Sub EditFamily()
        ' Follows the same guards as PlaceSymbol, but acts only on DataFamilyItem rows and raises
        ' the EditFamily request with that family's element id.
        If Me.m_CollectionDataFamily.Count > 0 Then
            If XamGrid.SelectedDataItem IsNot Nothing Then

                Dim SelectedItem As Object = XamGrid.SelectedDataItem
                If TypeOf SelectedItem Is DataFamilyItem Then
                    Dim ps As DataFamilyItem = TryCast(SelectedItem, DataFamilyItem)
                    m_ElementIdSelected = CInt(ps.ElementId)
                    StatusText.Text = "Edit la famille..."
                    MakeRequest(RequestId_Explorer.EditFamily)
                End If
            End If
        End If

    End Sub
#End Region

End Class
