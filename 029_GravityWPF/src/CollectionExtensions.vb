''' <summary>
''' Extension methods that move one element of an ObservableCollection by a single position, either
''' by index or by item. The item overloads look up the index with IndexOf and hand it to the index
''' overloads. Out-of-range positions do nothing.
''' </summary>
Friend Module CollectionExtensions
    <System.Runtime.CompilerServices.Extension()>
    Public Sub MoveItemUp(Of T)(ByVal baseCollection As System.Collections.ObjectModel.ObservableCollection(Of T), selectedIndex As Integer)
        ' The item above is moved into the selected slot, which lifts the selected item by one:
        ' index 3 trades places with 2. Index 0, or -1 for an item that is not found, changes
        ' nothing.
        If selectedIndex > 0 Then baseCollection.Move(selectedIndex - 1, selectedIndex)
    End Sub
    <System.Runtime.CompilerServices.Extension()>
    Public Sub MoveItemDown(Of T)(ByVal baseCollection As System.Collections.ObjectModel.ObservableCollection(Of T), selectedIndex As Integer)
        If selectedIndex >= 0 Then
            ' The last index has nothing below it, so it is left alone. For example, with Count 4,
            ' index 3 gives 4, which is not below 4.
            If selectedIndex + 1 < baseCollection.Count Then
                baseCollection.Move(selectedIndex + 1, selectedIndex)
            End If
        End If
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub MoveItemDown(Of T)(ByVal baseCollection As System.Collections.ObjectModel.ObservableCollection(Of T), selectedItem As T)
        ' IndexOf returns -1 for an item that is not in the collection, and the index overload's
        ' guard treats that as a no-op.
        MoveItemDown(baseCollection, baseCollection.IndexOf(selectedItem))
    End Sub
    <System.Runtime.CompilerServices.Extension()>
    Public Sub MoveItemUp(Of T)(ByVal baseCollection As System.Collections.ObjectModel.ObservableCollection(Of T), selectedItem As T)
        MoveItemUp(baseCollection, baseCollection.IndexOf(selectedItem))
    End Sub

End Module
