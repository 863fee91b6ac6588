' Modal window that asks for a new filter name and validates it through IDataErrorInfo against a
' length range and the names already in the filter collection given to the constructor. The window
' is its own DataContext, so bindings read FilterName and the error indexer directly. OK closes
' with DialogResult True, while Cancel closes without setting it.
Option Compare Text

Imports System.ComponentModel
Imports System.Windows

Namespace Gravity.WPF.FilesCleaner
''' <summary>
''' Logique d'interaction pour Dialog.xaml
''' </summary>
Partial Public Class Dialog
    Inherits Window
    Implements IDataErrorInfo
    Implements INotifyPropertyChanged

    Private m_FilterName As String = ""
    Private m_ItemsFilter As ObjectModel.ObservableCollection(Of FilterItem)

    Public Sub New(ItemsFilter As ObjectModel.ObservableCollection(Of FilterItem))
        ' DataContext is set before InitializeComponent so bindings created while loading the
        ' markup resolve against this window.
        DataContext = Me
        InitializeComponent()
        m_ItemsFilter = ItemsFilter
    End Sub

    Public Property FilterName As String
        Get
            Return m_FilterName
        End Get
        Set(value As String)
            m_FilterName = value
            OnPropertyChanged("FilterName")
        End Set
    End Property

    Public Property ItemsFilter As ObjectModel.ObservableCollection(Of FilterItem)
        Get
            Return m_ItemsFilter
        End Get
        Set(value As ObjectModel.ObservableCollection(Of FilterItem))
            m_ItemsFilter = value
        End Set
    End Property

    Public ReadOnly Property [Error] As String Implements IDataErrorInfo.Error
        Get
            Return String.Empty
        End Get
    End Property

    Public ReadOnly Property Item(columnName As String) As String Implements IDataErrorInfo.Item
        Get
            ' An empty string tells WPF the value is valid; only the FilterName column is checked.
            Dim Err As String = String.Empty

            If Object.Equals(columnName, "FilterName") Then
                Dim ValidateOk = True

                'Test le nbre de caractéres
                If ValidateOk = (FilterName.Length < 6 OrElse FilterName.Length > 15) Then
                    Err = "Le nom doit être compris entre 6 et 15 caractères"

                    'Test si le nom existe déjà dans la collection des filtres
                ElseIf ValidateOk = (ItemsFilter.ToList.Exists(Function(x) x.FilterName = FilterName)) Then
                    Err = "Le nom du filtre existe déjà !."
                End If
            End If

            Return Err
        End Get
    End Property

    Private Function ExistFilterName(FilterName As String) As Boolean
        Return ItemsFilter.ToList.Exists(Function(x) x.FilterName = FilterName)
    End Function

    Private Sub BtnCancel_click(sender As Object, e As RoutedEventArgs)
        Close()
    End Sub

    Private Sub BtnOk_click(sender As Object, e As RoutedEventArgs)
        DialogResult = True
        Close()
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub OnPropertyChanged(name As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
    End Sub

End Class
End Namespace
