' Provides a bindable view model holding a status string and a collection of three placeholder
' union items sharing one relative image path. Setting Status raises PropertyChanged so bound text
' refreshes. Replacing UnionCollection raises nothing, so existing bindings keep the old
' collection, while adds and removes on the collection announce themselves.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows.Media.Imaging

Namespace Gravity.WPF
Public Class ListUnionVm
    Implements INotifyPropertyChanged

    Public Sub New()
        m_UnionCollection = New ObservableCollection(Of UnionItem)
        With m_UnionCollection
            .Add(New UnionItem With {.Image = New BitmapImage(New Uri("Images/Smile.png", UriKind.Relative)), .FamilyName = "Union 1"})
            .Add(New UnionItem With {.Image = New BitmapImage(New Uri("Images/Smile.png", UriKind.Relative)), .FamilyName = "Union 2"})
            .Add(New UnionItem With {.Image = New BitmapImage(New Uri("Images/Smile.png", UriKind.Relative)), .FamilyName = "Union 3"})
        End With
    End Sub
    Public Property Status As String
        Get
            Return m_Status
        End Get
        Set(value As String)
            m_Status = value
            ' The name passed must match the property name exactly, or bindings on Status will not
            ' update.
            OnPropertyChanged("Status")
        End Set
    End Property

    Public Property UnionCollection As ObservableCollection(Of UnionItem)
        Get
            Return m_UnionCollection
        End Get
        Set(value As ObservableCollection(Of UnionItem))
            m_UnionCollection = value
        End Set
    End Property
    ' Declare the PropertyChanged event.
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private Sub OnPropertyChanged(ByVal PropertyName As String)
        ' Raising with no subscribers does nothing.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
    End Sub
    Private m_Status As String
    Private m_UnionCollection As ObservableCollection(Of UnionItem)
End Class
End Namespace 'Gravity.WPF
