Imports System.ComponentModel

Namespace ViewModels
    ''' <summary>
    ''' Base of the grid view models: raises PropertyChanged for the bindings.
    ''' </summary>
    Public MustInherit Class ViewModelBase
        Implements INotifyPropertyChanged

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Sub NotifyPropertyChanged(PropertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
        End Sub
    End Class

    ''' <summary>
    ''' What a node's command asks its parent to do.
    ''' </summary>
    Public Enum ActionToTake
        CreateItem
        DeleteItem
    End Enum
End Namespace
