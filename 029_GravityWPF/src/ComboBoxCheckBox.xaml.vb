Option Compare Text
Imports System.Windows

Namespace Gravity.WPF
Partial Public Class ComboBoxCheckBox

    Sub New()
        InitializeComponent()
        Dim ViewModel = New ViewModel
        DataContext = ViewModel
    End Sub

    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)

    End Sub

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)

        If Me.Owner IsNot Nothing Then
            ' Pour positionner à droite
            Left = Owner.Left + Owner.Width
            ' The left edge lands on the owner's right edge, e.g. an owner at Left 100 with Width
            ' 800 puts this window at Left 900, with the tops aligned.
            Top = Owner.Top
        End If


        ' Loaded runs once, and the activation handler below keeps this selection when the
        ' window is activated again.
        CbListTest.SelectedIndex = 2
       
    End Sub

    ''' <summary>
    ''' Activation happens each time the window regains focus, so the drop-down only falls back to
    ''' the first entry when nothing is selected, and the user's choice is kept.
    ''' </summary>
    Private Sub Window_Activated(sender As Object, e As EventArgs)
        If CbListTest.SelectedIndex < 0 Then CbListTest.SelectedIndex = 0
        Dim i As Integer = CbListTest.SelectedIndex
    End Sub


    Private Sub ToggleButton_Checked(sender As Object, e As RoutedEventArgs)

    End Sub
End Class



''' <summary>
''' There is no change notification here: a ticked CheckBox writes IsChecked back, but changes made
''' in code do not reach the screen.
''' </summary>
Public Class DataItem
    Public Property IsChecked As Boolean
    Public Property BuiltInCategory As Integer
    Public Property Description As String

    Public Sub New(eIsChecked As Boolean, eBuiltInCategory As Integer, eDescription As String)
        IsChecked = eIsChecked
        BuiltInCategory = eBuiltInCategory
        Description = eDescription
    End Sub

End Class

Public Class ViewModel
    Implements System.ComponentModel.INotifyPropertyChanged

    Public Sub New()
        'Appareil Sanitaire
        Dim testAppareilSanitaire = False
        Dim testRaccordsCanalisation = False
        'Raccords de gaine
        Dim testRaccordsGaine = False
        'Accessoires de canalisation
        Dim testAccessoiresCanalisation = False

        ' Every entry starts unticked because the flags above are all False.
        Dim phonebookEntries As System.Collections.Generic.IList(Of DataItem) = New System.Collections.Generic.List(Of DataItem) From {
            New DataItem(testAppareilSanitaire, 1, "Appareil Sanitaire"),
            New DataItem(testRaccordsCanalisation, 2, "Raccords de canalisation"),
            New DataItem(testRaccordsGaine, 3, "Raccords de gaine"),
            New DataItem(testAccessoiresCanalisation, 4, "Accessoires de canalisation")
        }
        Me.DatasEntries = New System.Windows.Data.CollectionView(phonebookEntries)

    End Sub


    Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged


    Private _DatasEntries As System.Windows.Data.CollectionView

    Public Property DatasEntries As System.Windows.Data.CollectionView
        Get
            Return _DatasEntries
        End Get
        Set(value As System.Windows.Data.CollectionView)
            _DatasEntries = value
            ' The event is raised on every assignment, even with the same view.
            OnPropertyChanged("DatasEntries")
        End Set
    End Property

    Private _DatasEntry As String

    Public Property DatasEntry As String
        Get
            Return _DatasEntry
        End Get
        Set(value As String)
            ' An ordinal comparison keeps case differences and tells Nothing from an empty string,
            ' so "abc" to "ABC" raises a notification.
            If Not String.Equals(_DatasEntry, value, System.StringComparison.Ordinal) Then
                _DatasEntry = value
                OnPropertyChanged("DatasEntry")
            End If
        End Set
    End Property


    Private _IsCheckedState As Boolean

    Public Property IsCheckedState As Boolean
        Get
            Return _IsCheckedState
        End Get
        Set(value As Boolean)
            If _IsCheckedState <> value Then
                _IsCheckedState = value
                OnPropertyChanged("IsCheckedState")
            End If
        End Set
    End Property

    Private Sub OnPropertyChanged(PropertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(PropertyName))
    End Sub

End Class
End Namespace
