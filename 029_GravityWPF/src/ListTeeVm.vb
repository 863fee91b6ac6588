' View model holding a status message and a collection of tee items; setting Status raises
' PropertyChanged so a bound status text refreshes. The constructor seeds the collection with
' three items that share the relative Images/Smile.png image and differ only in family name.
Imports System.ComponentModel
Imports System.Windows

Namespace Gravity.WPF
Public Class ListTeeVm
#Region "Fields"
    Implements INotifyPropertyChanged
    Dim m_Status As String
    Dim m_TeeCollection As New Collections.ObjectModel.ObservableCollection(Of TeeItem)
#End Region

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub New()
        m_TeeCollection.Add(New TeeItem With {.Image = New Windows.Media.Imaging.BitmapImage(New Uri("Images/Smile.png", UriKind.Relative)), .FamilyName = "Tee 1"})
        m_TeeCollection.Add(New TeeItem With {.Image = New Windows.Media.Imaging.BitmapImage(New Uri("Images/Smile.png", UriKind.Relative)), .FamilyName = "Tee 2"})
        m_TeeCollection.Add(New TeeItem With {.Image = New Windows.Media.Imaging.BitmapImage(New Uri("Images/Smile.png", UriKind.Relative)), .FamilyName = "Tee 3"})

    End Sub
#Region "Props"
    Public Property Status() As String
        Get
            Return Me.m_Status
        End Get
        Set
            m_Status = Value
            OnPropertyChanged("Status")
        End Set
    End Property

    Public Property TeeCollection() As Collections.ObjectModel.ObservableCollection(Of TeeItem)
        Get
            Return Me.m_TeeCollection
        End Get
        Set
            ' Replacing the collection raises no notification, so bindings keep the old instance;
            ' adds and removes on the ObservableCollection itself still notify.
            m_TeeCollection = Value
        End Set
    End Property
    Private Sub OnPropertyChanged(PropertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
    End Sub
#End Region

End Class

End Namespace
