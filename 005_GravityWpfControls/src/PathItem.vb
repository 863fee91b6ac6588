' Models one path entry as a bindable object and provides a collection that reports changes made
' inside its items. Each PathItem setter stores a value only when it differs from the current one,
' then raises PropertyChanged with that property's name; the constructor sets fields directly and
' raises nothing. ObservableCollectionEx subscribes to the PropertyChanged event of items as they
' arrive through its own collection notifications. Whenever any of them changes, it raises a Reset
' on itself so bound views rebuild the whole list.
Option Compare Text

Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Collections.ObjectModel

Public Class PathItem
    Implements INotifyPropertyChanged

#Region "Members"
    Dim _IndexList As Integer
    Dim _Id As String
    Dim _FamilyBasePath As String
    Dim _FamilyVersion As String
    Dim _FamilyFolder As String
    Dim _FamilyFullPath As String

#End Region 'Members


    ''' <summary>
    ''' The event is private but implements INotifyPropertyChanged.PropertyChanged, so binding
    ''' engines and ObservableCollectionEx subscribe through the interface.
    ''' </summary>
    Private Event OnPropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


#Region "Constructor"

    Public Sub New(ByVal IndexList As Integer, ByVal Id As String, ByVal FamilyBasePath As String, ByVal FamilyVersion As String, ByVal FamilyFolder As String, ByVal FamilyFullPath As String)
        MyBase.New()
        _IndexList = IndexList
        _Id = Id
        _FamilyBasePath = FamilyBasePath
        _FamilyVersion = FamilyVersion
        _FamilyFolder = FamilyFolder
        _FamilyFullPath = FamilyFullPath
    End Sub

#End Region  'Constructor


#Region "Properties"

    Public Property FamilyBasePath() As String
        Get
            Return _FamilyBasePath
        End Get

        Set(ByVal value As String)
            ' With Option Compare Text this comparison ignores case: changing "abc" to "ABC"
            ' counts as no change, so the old text is kept and nothing is raised. The same holds
            ' for every string setter below.
            If _FamilyBasePath <> value Then
                _FamilyBasePath = value
                OnPropertyChange("FamilyBasePath")
            End If
        End Set
    End Property


    Public Property IndexList() As Integer
        Get
            Return _IndexList
        End Get

        Set(ByVal value As Integer)
            ' Setting the same index again raises no event.
            If _IndexList <> value Then
                _IndexList = value
                OnPropertyChange("IndexList")
            End If
        End Set
    End Property

    Public Property Id() As String
        Get
            Return _Id
        End Get

        Set(ByVal value As String)
            If _Id <> value Then
                _Id = value
                OnPropertyChange("Id")
            End If
        End Set
    End Property


    Public Property FamilyVersion() As String
        Get
            Return _FamilyVersion
        End Get

        Set(ByVal value As String)
            If _FamilyVersion <> value Then
                _FamilyVersion = value
                OnPropertyChange("FamilyVersion")
            End If
        End Set
    End Property

    Public Property FamilyFolder() As String
        Get
            Return _FamilyFolder
        End Get

        Set(ByVal value As String)
            If _FamilyFolder <> value Then
                _FamilyFolder = value
                OnPropertyChange("FamilyFolder")
            End If
        End Set
    End Property


    Public Property FamilyFullPath() As String
        Get
            Return _FamilyFullPath
        End Get

        Set(ByVal value As String)
            If _FamilyFullPath <> value Then
                _FamilyFullPath = value
                OnPropertyChange("FamilyFullPath")
            End If
        End Set
    End Property
#End Region 'Properties

    ''' <summary>
    ''' Raising with no subscribers does nothing; the name passed must match the property name
    ''' exactly for bindings to refresh that property.
    ''' </summary>
    Protected Sub OnPropertyChange(ByVal name As String)
        RaiseEvent OnPropertyChanged(Me, New PropertyChangedEventArgs(name))
    End Sub

End Class


''' <summary>
''' Add, Remove and Replace change item subscriptions, and Clear unhooks every item first. Move
''' and Reset leave existing handlers as they are.
''' </summary>
Public Class ObservableCollectionEx(Of T As INotifyPropertyChanged)
    Inherits ObservableCollection(Of T)


    ''' <summary>
    ''' Runs for every CollectionChanged, including the Reset raised by
    ''' EntityViewModelPropertyChanged, which therefore never loops back into subscription changes.
    ''' </summary>
    Private Sub ObservableCollectionEx_CollectionChanged(sender As Object,
      e As System.Collections.Specialized.NotifyCollectionChangedEventArgs) Handles Me.CollectionChanged
        ' Add/remove listener on entity property change
        If e.Action = Specialized.NotifyCollectionChangedAction.Remove OrElse e.Action = Specialized.NotifyCollectionChangedAction.Replace Then
            For Each item As Object In e.OldItems
                Dim entity As T = CType(item, T)
                ' A new delegate to the same method on the same instance compares equal, so
                ' RemoveHandler detaches the one added in the Add branch.
                RemoveHandler entity.PropertyChanged,
                New PropertyChangedEventHandler(AddressOf EntityViewModelPropertyChanged)
            Next
        End If
        If e.Action = Specialized.NotifyCollectionChangedAction.Add OrElse e.Action = Specialized.NotifyCollectionChangedAction.Replace Then
            ' Adding the same item twice subscribes it twice, so one property change on it then
            ' raises two Resets.
            For Each item As Object In e.NewItems
                Dim entity As T = CType(item, T)
                AddHandler entity.PropertyChanged,
                New PropertyChangedEventHandler(AddressOf EntityViewModelPropertyChanged)
            Next
        End If

    End Sub

    ''' <summary>
    ''' The base ClearItems raises a Reset that carries no OldItems, so items must be unhooked here
    ''' while they are still in the collection.
    ''' </summary>
    Protected Overrides Sub ClearItems()
        For Each entity As T In Me
            RemoveHandler entity.PropertyChanged, AddressOf EntityViewModelPropertyChanged
        Next
        MyBase.ClearItems()
    End Sub

    ''' <summary>
    ''' Which item and which property changed are discarded; any change on any subscribed item
    ''' produces one Reset, so views redraw every row instead of one.
    ''' </summary>
    Public Sub EntityViewModelPropertyChanged(ByVal sender As Object,
     ByVal e As PropertyChangedEventArgs)
        Dim resetEvent = New Specialized.NotifyCollectionChangedEventArgs(Specialized.NotifyCollectionChangedAction.Reset)
        OnCollectionChanged(resetEvent)
    End Sub


End Class
