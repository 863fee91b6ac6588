' Lets the user pick a duct from either the full list or the fitting-only list, and closes with a
' dialog result of True on OK. The caller must set ListAllDucts and ListFittingDucts before the
' window loads, because Window_Loaded and SetListDucts read both. Loading builds a fresh
' DuctCollection and picks which list to show, and the check box switches lists through
' SelectAlls. Each public setter raises PropertyChanged, so bound controls follow every change.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls

Namespace Gravity.WPF
Public Class ListDucts
    Inherits Window
    Implements INotifyPropertyChanged


    Sub New()

        MyBase.New()

        ' Cet appel est requis par la conception.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        DataContext = Me
    End Sub

    Private m_SelectedDuct As DuctIdTypeItem
    Private m_SelectAlls As Boolean
    Private m_Status As String
    Public Property SelectedDuct() As DuctIdTypeItem
        Get
            Return m_SelectedDuct
        End Get
        Set(value As DuctIdTypeItem)
            m_SelectedDuct = value
            NotifyPropertyChanged("SelectedDuct")
        End Set
    End Property

    ''' <summary>
    ''' True shows ListAllDucts and False shows ListFittingDucts; SetListDucts reads it on every
    ''' rebuild.
    ''' </summary>
    Property SelectAlls() As Boolean
        Get
            Return m_SelectAlls
        End Get

        Set(value As Boolean)

            m_SelectAlls = value

            NotifyPropertyChanged("SelectAlls")
        End Set

    End Property

    Property Status() As String
        Get
            Return m_Status
        End Get
        Set(value As String)
            m_Status = value
            NotifyPropertyChanged("Status")
        End Set
    End Property

    Private Enum MessageStatus As Integer
        None
        ValidValue
        InValidValue
    End Enum
    ''' <summary>
    ''' Source lists provided by the caller; DuctCollection holds copies of their item references,
    ''' not the lists themselves.
    ''' </summary>
    Private m_ListAllDucts As List(Of DuctIdTypeItem)
    Private m_ListFittingDucts As List(Of DuctIdTypeItem)
    Private m_DuctCollection As ObservableCollection(Of DuctIdTypeItem)
    Public Property DuctCollection() As ObservableCollection(Of DuctIdTypeItem)
        Get
            Return m_DuctCollection
        End Get
        Set(value As ObservableCollection(Of DuctIdTypeItem))
            m_DuctCollection = value
            NotifyPropertyChanged("DuctCollection")
        End Set
    End Property
    Public Property ListAllDucts() As List(Of DuctIdTypeItem)
        Get
            Return m_ListAllDucts
        End Get

        Set(value As List(Of DuctIdTypeItem))

            m_ListAllDucts = value
            NotifyPropertyChanged("ListAllDucts")
        End Set
    End Property

    Public Property ListFittingDucts() As List(Of DuctIdTypeItem)
        Get
            Return m_ListFittingDucts
        End Get

        Set(value As List(Of DuctIdTypeItem))

            m_ListFittingDucts = value
            NotifyPropertyChanged("ListFittingDucts")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub NotifyPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)
        If Me.Owner IsNot Nothing Then
            Me.Left = Me.Owner.Left + Me.Owner.Width
            Me.Top = Me.Owner.Top
        End If
        ' A new collection starts empty, so the first fill below needs no clear.
        DuctCollection = New ObservableCollection(Of DuctIdTypeItem)()
        ' With no fitting ducts the full list is shown instead: an empty fitting list and five
        ' ducts in the full list give SelectAlls True and five entries.
        If ListFittingDucts.Count = 0 Then
            SelectAlls = True
        Else
            SelectAlls = False
        End If
        SetListDucts(False)
    End Sub
    Private Sub SetListDucts(ByVal ClearList As Boolean)
        ' Clearing is needed when switching lists, or items from both lists would pile up in the
        ' collection.
        If ClearList Then
            DuctCollection.Clear()
        End If
        With DuctCollection
            If SelectAlls Then
                For Each item In ListAllDucts
                    .Add(item)
                Next
            Else
                For Each item In ListFittingDucts
                    .Add(item)
                Next
            End If
        End With
        ' A non-empty list selects its first item and prompts for a choice; an empty list shows
        ' "...".
        If DuctCollection.Count > 0 Then
            CbListDucts.SelectedIndex = 0
            SetStatus(MessageStatus.ValidValue)
        Else
            SetStatus(MessageStatus.None)
        End If
    End Sub

    Private Sub BtnCancel_click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Me.Close()
    End Sub
    Private Sub BtnOk_click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' Setting DialogResult is what lets the caller's ShowDialog return True; Cancel closes
        ' without setting it, and ShowDialog then returns False.
        Me.DialogResult = True
        Me.Close()
    End Sub
    Private Sub SetStatus(ByVal MessStatus As MessageStatus)
        Select Case MessStatus
            Case MessageStatus.None
                Status = "..."
            Case MessageStatus.ValidValue
                Status = "Sélectionnez une gaine dans la liste..."
            Case MessageStatus.InValidValue
                Status = "Valeur invalid..."
            Case Else
        End Select
    End Sub
    Private Sub CbListDucts_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs)
    End Sub

    Private Sub CkAlls_Click(sender As Object, e As RoutedEventArgs)
        ' IsChecked.Value assumes a two-state check box, since the indeterminate state would be
        ' Nothing.
        Dim Ck As CheckBox = CType(sender, CheckBox)
        SelectAlls = Ck.IsChecked.Value
        SetListDucts(True)
    End Sub
End Class
End Namespace
