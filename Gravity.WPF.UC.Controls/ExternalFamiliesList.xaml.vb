Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Data
Imports System.Windows.Input
Imports Gravity.WIN.Common.Provider

''' <summary>
''' Lists the family files (*.rfa) of PathFamilies, and of its subfolders when IncludeSubFolder is set,
''' filtered on the file name typed above the list. Reports its progress through Status and its count
''' through FilesCount, each with a routed event. SelectionChanged and DragAndDrop carry the
''' ExternalFamilieItem concerned as their OriginalSource.
''' </summary>
Partial Public Class ExternalFamiliesList
    Inherits UserControl

    ''' <summary>
    ''' All five events bubble, so an ancestor of the control can handle them without a reference to
    ''' it.
    ''' </summary>
    Public Shared ReadOnly StatusTextChangeEvent As RoutedEvent = Register("StatusTextChange")
    Public Shared ReadOnly StatusRightChangeEvent As RoutedEvent = Register("StatusRightChange")
    Public Shared ReadOnly FoundFamiliesChangeEvent As RoutedEvent = Register("FoundFamiliesChange")
    Public Shared ReadOnly DragAndDropEvent As RoutedEvent = Register("DragAndDrop")
    Public Shared ReadOnly SelectionChangedEvent As RoutedEvent = Register("SelectionChanged")

    ''' <summary>
    ''' All five share the RoutedEventHandler signature and this owner type; EventManager throws if
    ''' the same name is registered twice for one owner.
    ''' </summary>
    Private Shared Function Register(name As String) As RoutedEvent
        Return EventManager.RegisterRoutedEvent(name, RoutingStrategy.Bubble, GetType(RoutedEventHandler), GetType(ExternalFamiliesList))
    End Function

    ''' <summary>
    ''' The custom events only forward add and remove to the routed-event store; their RaiseEvent
    ''' blocks are empty, so the control raises them through MyBase.RaiseEvent with a
    ''' RoutedEventArgs, never through the VB RaiseEvent statement.
    ''' </summary>
    Public Custom Event StatusTextChange As RoutedEventHandler
        AddHandler(value As RoutedEventHandler)
            Me.AddHandler(StatusTextChangeEvent, value)
        End AddHandler
        RemoveHandler(value As RoutedEventHandler)
            Me.RemoveHandler(StatusTextChangeEvent, value)
        End RemoveHandler
        RaiseEvent(sender As Object, e As RoutedEventArgs)
        End RaiseEvent
    End Event

    Public Custom Event StatusRightChange As RoutedEventHandler
        AddHandler(value As RoutedEventHandler)
            Me.AddHandler(StatusRightChangeEvent, value)
        End AddHandler
        RemoveHandler(value As RoutedEventHandler)
            Me.RemoveHandler(StatusRightChangeEvent, value)
        End RemoveHandler
        RaiseEvent(sender As Object, e As RoutedEventArgs)
        End RaiseEvent
    End Event

    Public Custom Event FoundFamiliesChange As RoutedEventHandler
        AddHandler(value As RoutedEventHandler)
            Me.AddHandler(FoundFamiliesChangeEvent, value)
        End AddHandler
        RemoveHandler(value As RoutedEventHandler)
            Me.RemoveHandler(FoundFamiliesChangeEvent, value)
        End RemoveHandler
        RaiseEvent(sender As Object, e As RoutedEventArgs)
        End RaiseEvent
    End Event

    Public Custom Event DragAndDrop As RoutedEventHandler
        AddHandler(value As RoutedEventHandler)
            Me.AddHandler(DragAndDropEvent, value)
        End AddHandler
        RemoveHandler(value As RoutedEventHandler)
            Me.RemoveHandler(DragAndDropEvent, value)
        End RemoveHandler
        RaiseEvent(sender As Object, e As RoutedEventArgs)
        End RaiseEvent
    End Event

    Public Custom Event SelectionChanged As RoutedEventHandler
        AddHandler(value As RoutedEventHandler)
            Me.AddHandler(SelectionChangedEvent, value)
        End AddHandler
        RemoveHandler(value As RoutedEventHandler)
            Me.RemoveHandler(SelectionChangedEvent, value)
        End RemoveHandler
        RaiseEvent(sender As Object, e As RoutedEventArgs)
        End RaiseEvent
    End Event

    ''' <summary>
    ''' m_Families holds every file found; m_View is its default view and carries the file-name
    ''' filter, so the list shows the filtered view while FilesCount and Families see all files.
    ''' m_DragStart is the last left-button press point, Nothing when no drag is pending.
    ''' </summary>
    Private ReadOnly m_Families As New ObservableCollection(Of ExternalFamilieItem)
    Private ReadOnly m_View As ICollectionView
    Private m_Status As String = String.Empty
    Private m_DragStart As Point?

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent, which creates ListFamilies; the filter sits on the
        ' collection's default view, so it applies wherever that view is shown.
        m_View = CollectionViewSource.GetDefaultView(m_Families)
        m_View.Filter = AddressOf FileNameFilter
        ListFamilies.ItemsSource = m_View
    End Sub

    ''' <summary>Folder whose family files are listed by UpdateFamilyFileList.</summary>
    Public Property PathFamilies As String

    ''' <summary>Whether UpdateFamilyFileList also lists the files of the subfolders.</summary>
    Public Property IncludeSubFolder As Boolean

    ''' <summary>Number of family files found by the last UpdateFamilyFileList.</summary>
    Public ReadOnly Property FilesCount As Integer
        Get
            Return m_Families.Count
        End Get
    End Property

    ''' <summary>The families listed, before the file-name filter.</summary>
    Public ReadOnly Property Families As ObservableCollection(Of ExternalFamilieItem)
        Get
            Return m_Families
        End Get
    End Property

    Public Property Status As String
        Get
            Return m_Status
        End Get
        Private Set(value As String)
            m_Status = value
            ' Raised on every assignment, even when the text does not change, with the control as
            ' source.
            MyBase.RaiseEvent(New RoutedEventArgs(StatusTextChangeEvent, Me))
        End Set
    End Property

    ''' <summary>Lists the family files of PathFamilies again.</summary>
    Public Sub UpdateFamilyFileList()
        ' Cleared first, so a missing folder or a read error leaves the list empty.
        m_Families.Clear()
        If String.IsNullOrEmpty(PathFamilies) OrElse Not Directory.Exists(PathFamilies) Then
            Status = String.Format("Dossier introuvable : {0}", PathFamilies)
        Else
            Status = String.Format("Recherche des familles dans {0}...", PathFamilies)
            ' With IncludeSubFolder set, files of every level of subfolders are listed, not only
            ' the first.
            Dim scope As SearchOption = If(IncludeSubFolder, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly)
            Try
                ' OrderBy reads the whole enumeration before its first item, so an access error
                ' met while searching adds no file at all; the sort ignores case, so "b.rfa"
                ' follows "A.rfa".
                For Each file As String In Directory.EnumerateFiles(PathFamilies, "*.rfa", scope).OrderBy(Function(f) f, StringComparer.OrdinalIgnoreCase)
                    ' Path is the file's folder, and Format its extension with the dot, e.g.
                    ' ".rfa".
                    m_Families.Add(New ExternalFamilieItem With {
                        .FileName = Path.GetFileName(file),
                        .Path = Path.GetDirectoryName(file),
                        .Format = Path.GetExtension(file)})
                Next
                Status = String.Format("{0} famille(s) trouvée(s)", m_Families.Count)
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                Status = ex.Message
            End Try
        End If
        ' Both events are raised after each update, whether the folder was missing, found or
        ' unreadable.
        MyBase.RaiseEvent(New RoutedEventArgs(FoundFamiliesChangeEvent, Me))
        MyBase.RaiseEvent(New RoutedEventArgs(StatusRightChangeEvent, Me))
    End Sub

    ''' <summary>Empties the file-name filter, so every family listed shows.</summary>
    Public Sub ClearFilters()
        ' The view is refreshed only by ChpFilter_TextChanged; emptying the text without it would
        ' keep hiding items.
        ChpFilter.Text = String.Empty
    End Sub

    Private Function FileNameFilter(item As Object) As Boolean
        ' A match is a case-insensitive substring of the trimmed text, so "  tee " keeps
        ' "Tee_45.rfa"; blank text shows every item, and an item without a file name is hidden.
        Dim filter As String = ChpFilter.Text
        If String.IsNullOrWhiteSpace(filter) Then Return True
        Dim family As ExternalFamilieItem = TryCast(item, ExternalFamilieItem)
        Return family IsNot Nothing AndAlso family.FileName IsNot Nothing AndAlso
               family.FileName.IndexOf(filter.Trim(), StringComparison.CurrentCultureIgnoreCase) >= 0
    End Function

    Private Sub ChpFilter_TextChanged(sender As Object, e As TextChangedEventArgs)
        ' Guards the case where TextChanged fires while InitializeComponent runs, before m_View is
        ' assigned.
        If m_View IsNot Nothing Then m_View.Refresh()
    End Sub

    Private Sub ListFamilies_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        ' Marks the list's own selection event handled, so ancestors get only this control's
        ' event, whose source is the selected item; nothing is raised when the selection is
        ' emptied.
        e.Handled = True
        Dim family As ExternalFamilieItem = TryCast(ListFamilies.SelectedItem, ExternalFamilieItem)
        If family IsNot Nothing Then MyBase.RaiseEvent(New RoutedEventArgs(SelectionChangedEvent, family))
    End Sub

    Private Sub ListFamilies_PreviewMouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs)
        ' GetPosition(Nothing) measures from the window root, as MouseMove does below, so the two
        ' points compare directly.
        m_DragStart = e.GetPosition(Nothing)
    End Sub

    Private Sub ListFamilies_MouseMove(sender As Object, e As MouseEventArgs)
        If e.LeftButton <> MouseButtonState.Pressed OrElse Not m_DragStart.HasValue Then Return
        Dim moved As Vector = m_DragStart.Value - e.GetPosition(Nothing)
        ' A move under the system minimum on both axes is ignored: with a 4-pixel minimum, a move
        ' of (3, 2) does nothing, while (5, 0) starts the drag.
        If Math.Abs(moved.X) < SystemParameters.MinimumHorizontalDragDistance AndAlso
           Math.Abs(moved.Y) < SystemParameters.MinimumVerticalDragDistance Then Return
        ' Reset, so one press raises DragAndDrop at most once; the event carries the selected
        ' item, not the item under the cursor.
        m_DragStart = Nothing
        Dim family As ExternalFamilieItem = TryCast(ListFamilies.SelectedItem, ExternalFamilieItem)
        If family IsNot Nothing Then MyBase.RaiseEvent(New RoutedEventArgs(DragAndDropEvent, family))
    End Sub

End Class
