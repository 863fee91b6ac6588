' Base class that raises INotifyPropertyChanged for view models and items.
Imports System.Runtime.CompilerServices
Imports System.ComponentModel

Namespace Gravity.WPF.IfcTools
Public MustInherit Class ObservableModel
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' When no name is given, CallerMemberName supplies the calling member's name.
    ''' </summary>
    Public Sub NotifyPropertyChanged(<CallerMemberName> Optional propertyName As String = "")
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
End Class
End Namespace
