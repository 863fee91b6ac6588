' A window opens beside its owner and shows four fixed phone book entries from a view model that
' it creates and sets as its data context. ConnectionViewModel keeps the entries in a
' CollectionView and a selected value string, raising PropertyChanged when that string changes.
' When the window loads, it copies the owner's height and width, and when it is activated it
' selects an entry only if none is selected yet.
Option Compare Text
Imports System.Windows

Namespace Gravity.WPF
Public Class ComboBoxTest

    Sub New()
        InitializeComponent()
        Dim ConnectionViewModel = New ConnectionViewModel
        DataContext = ConnectionViewModel
    End Sub

    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)

    End Sub


    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)

        ' Owner is Nothing when the window has no owner, and then it keeps its own position and
        ' size; otherwise an owner at Left 100 with Width 400 puts this window's left edge at 500.
        If Me.Owner IsNot Nothing Then
            ' Pour positionner à droite
            Left = Owner.Left + Owner.Width
            Top = Owner.Top
            Height = Owner.Height
            Width = Owner.Width
        End If
    End Sub

    Private Sub Window_Activated(sender As Object, e As EventArgs)
        ' With SelectedValuePath "Name", index 2 writes "test3" into PhonebookEntry through the
        ' two-way SelectedValue binding while nothing is selected; the user's choice then stays.
        If CbListTest.SelectedIndex < 0 Then CbListTest.SelectedIndex = 2
        Dim i As Integer = CbListTest.SelectedIndex
    End Sub


End Class

Public Class PhoneBookEntry

    Public Property Id As Integer
    Public Property Name As String

    Public Sub New(eId As Integer, eName As String)

        Name = eName
        Id = eId

    End Sub

    ''' <summary>
    ''' Returning Name lets a list without an item template show each entry's name text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class

Public Class ConnectionViewModel
    Implements System.ComponentModel.INotifyPropertyChanged

    Public Sub New()
        Dim phonebookEntries As System.Collections.Generic.IList(Of PhoneBookEntry) = New System.Collections.Generic.List(Of PhoneBookEntry) From {
            New PhoneBookEntry(1, "test1"),
            New PhoneBookEntry(2, "test2"),
            New PhoneBookEntry(3, "test3"),
            New PhoneBookEntry(4, "test4")
        }
        ' The field is ReadOnly and set only here, so PhonebookEntries never raises a change
        ' notification.
        _phonebookEntries = New System.Windows.Data.CollectionView(phonebookEntries)
    End Sub

    Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged


    Private ReadOnly _phonebookEntries As System.Windows.Data.CollectionView
    Public ReadOnly Property PhonebookEntries As System.Windows.Data.CollectionView
        Get
            Return _phonebookEntries
        End Get
    End Property

    ''' <summary>
    ''' This is Nothing until the setter first receives a different value.
    ''' </summary>
    Private _phonebookEntry As String


    Public Property PhonebookEntry As String
        Get
            Return _phonebookEntry
        End Get
        Set(value As String)
            ' An ordinal comparison keeps case differences and tells Nothing from an empty string,
            ' so "abc" to "ABC" raises a notification.
            If Not String.Equals(_phonebookEntry, value, System.StringComparison.Ordinal) Then
                _phonebookEntry = value
                OnPropertyChanged("PhonebookEntry")
            End If
        End Set
    End Property

    ''' <summary>
    ''' RaiseEvent does nothing when no handler is attached.
    ''' </summary>
    Private Sub OnPropertyChanged(PropertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(PropertyName))
    End Sub

End Class
End Namespace
