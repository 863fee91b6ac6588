Imports System.Collections.ObjectModel
Imports System.Collections.Specialized

Namespace Global.GravitySharedSpace

''' <summary>
''' The kind of the last change seen on an observed collection.
''' </summary>
Public Enum ObservedRaisonStatus
    ''' <summary>
    ''' None is the enum's zero value; the other names match the events of ObservedCollection, plus
    ''' OnItemModified, which has no event there.
    ''' </summary>
    None
    OnItemAdded
    OnItemRemoved
    OnItemMoved
    OnItemReplaced
    OnCleared
    OnItemModified
End Enum

''' <summary>
''' Watches an ObservableCollection and raises one event per kind of change, with the index and
''' items of that change.
''' </summary>
Public Class ObservedCollection(Of T)

    ''' <summary>
    ''' Each delegate gets the watched collection itself as its first argument, not the object that
    ''' raised CollectionChanged.
    ''' </summary>
    Public Delegate Sub ObservedCollectionAddDelegate(aSender As ObservableCollection(Of T), aIndex As Integer, aItem As T)
    Public Delegate Sub ObservedCollectionRemoveDelegate(aSender As ObservableCollection(Of T), aIndex As Integer, aItem As T)
    Public Delegate Sub ObservedCollectionMoveDelegate(aSender As ObservableCollection(Of T), aOldIndex As Integer, aNewIndex As Integer, aItem As T)
    Public Delegate Sub ObservedCollectionReplaceDelegate(aSender As ObservableCollection(Of T), aIndex As Integer, aOldItem As T, aNewItem As T)
    Public Delegate Sub ObservedCollectionResetDelegate(aSender As ObservableCollection(Of T))

    Public Event OnItemAdded As ObservedCollectionAddDelegate
    Public Event OnItemRemoved As ObservedCollectionRemoveDelegate
    Public Event OnItemMoved As ObservedCollectionMoveDelegate
    Public Event OnItemReplaced As ObservedCollectionReplaceDelegate
    Public Event OnCleared As ObservedCollectionResetDelegate

    Private ReadOnly _Source As ObservableCollection(Of T)

    Public Sub New(aSource As ObservableCollection(Of T))
        _Source = aSource
        AddHandler _Source.CollectionChanged, AddressOf SourceCollectionChanged
    End Sub

    Private Sub SourceCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        Select Case e.Action
            Case NotifyCollectionChangedAction.Add
                ' A multi-item add becomes one OnItemAdded per item, with its index counted up
                ' from NewStartingIndex; adding 2 items at index 3 raises events for indexes 3 and
                ' 4.
                For i As Integer = 0 To e.NewItems.Count - 1
                    RaiseEvent OnItemAdded(_Source, e.NewStartingIndex + i, CType(e.NewItems(i), T))
                Next
            Case NotifyCollectionChangedAction.Remove
                ' Indexes are positions before the removal, counted up from OldStartingIndex in
                ' the same way as for adds.
                For i As Integer = 0 To e.OldItems.Count - 1
                    RaiseEvent OnItemRemoved(_Source, e.OldStartingIndex + i, CType(e.OldItems(i), T))
                Next
            Case NotifyCollectionChangedAction.Move
                ' Only the first moved item is reported, which covers ObservableCollection.Move
                ' since it moves one item at a time.
                RaiseEvent OnItemMoved(_Source, e.OldStartingIndex, e.NewStartingIndex, CType(e.NewItems(0), T))
            Case NotifyCollectionChangedAction.Replace
                ' Only the first old/new pair is passed, at NewStartingIndex.
                RaiseEvent OnItemReplaced(_Source, e.NewStartingIndex, CType(e.OldItems(0), T), CType(e.NewItems(0), T))
            Case NotifyCollectionChangedAction.Reset
                ' A reset, as raised by Clear, carries no items or index, so handlers must read
                ' the collection again.
                RaiseEvent OnCleared(_Source)
        End Select
    End Sub

End Class

End Namespace
