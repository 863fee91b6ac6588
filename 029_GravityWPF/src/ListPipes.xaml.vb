' Dialog window that lets the user pick one pipe from a combo box, listing either every pipe or
' only the fitting ones. The caller fills ListAllPipes and ListFittingPipes before showing it;
' Window_Loaded then creates PipeCollection, chooses the default mode, and SetListPipes copies the
' chosen list into that bound collection. The window is its own DataContext and every public
' property setter raises PropertyChanged so bindings follow. OK returns True through DialogResult,
' and the caller can then read SelectedPipe.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows

Namespace Gravity.WPF
Public Class ListPipes
    Inherits Window
    Implements INotifyPropertyChanged

#Region "Fields"
    Dim m_SelectedPipe As PipeIdTypeItem
    Dim m_SelectAlls As Boolean
    Dim m_Status As String
    ''' <summary>
    ''' Both source lists are only read here; SetListPipes copies their items into m_PipeCollection
    ''' and leaves the lists unchanged.
    ''' </summary>
    Dim m_ListAllPipes As List(Of PipeIdTypeItem)
    Dim m_ListFittingPipes As List(Of PipeIdTypeItem)
    Dim m_PipeCollection As ObservableCollection(Of PipeIdTypeItem)

#End Region

#Region "props"
    Public Property SelectedPipe As PipeIdTypeItem
        Get
            Return m_SelectedPipe
        End Get
        Set(value As PipeIdTypeItem)
            m_SelectedPipe = value
            NotifyPropertyChanged("SelectedPipe")
        End Set
    End Property
    Public Property SelectAlls As Boolean
        Get
            Return m_SelectAlls
        End Get
        Set(value As Boolean)
            m_SelectAlls = value
            NotifyPropertyChanged("SelectAlls")
        End Set
    End Property
    Public Property Status As String
        Get
            Return m_Status
        End Get
        Set(value As String)
            m_Status = value
            NotifyPropertyChanged("Status")
        End Set
    End Property
    Public Property PipeCollection As ObservableCollection(Of PipeIdTypeItem)
        Get
            Return m_PipeCollection
        End Get
        Set(value As ObservableCollection(Of PipeIdTypeItem))
            m_PipeCollection = value
            NotifyPropertyChanged("PipeCollection")
        End Set
    End Property
    Public Property ListAllPipes As List(Of PipeIdTypeItem)
        Get
            Return m_ListAllPipes
        End Get
        Set(value As List(Of PipeIdTypeItem))
            m_ListAllPipes = value
            NotifyPropertyChanged("ListAllPipes")
        End Set
    End Property
    Public Property ListFittingPipes As List(Of PipeIdTypeItem)
        Get
            Return m_ListFittingPipes
        End Get
        Set(value As List(Of PipeIdTypeItem))
            m_ListFittingPipes = value
            NotifyPropertyChanged("ListFittingPipes")
        End Set
    End Property
    ''' <summary>
    ''' Selects which fixed status text SetStatus writes into Status.
    ''' </summary>
    Private Enum MessageStatus
        None = 0
        ValidValue = 1
        InValidValue = 2
    End Enum
#End Region

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub NotifyPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Sub New()

        InitializeComponent()
        ' Bindings in the window resolve against this instance's properties.
        Me.DataContext = Me

    End Sub

#Region "methods"
    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)
        ' Places the window against the owner's right edge, aligned to its top; with no owner the
        ' default placement stays.
        If Not TryCast(Me.Owner, Window) Is Nothing Then
            Me.Left = (Me.Owner.Left + Me.Owner.Width)
            Me.Top = Me.Owner.Top
        End If
        ' The collection must exist before SetListPipes adds to it, and ListFittingPipes must
        ' already be set for the Count below.
        PipeCollection = New ObservableCollection(Of PipeIdTypeItem)
        ' With 0 fitting pipes SelectAlls becomes True and every pipe is listed; with, say, 3
        ' fitting pipes it is False and only those 3 are shown.
        SelectAlls = (ListFittingPipes.Count = 0)
        SetListPipes(False)

    End Sub
    Private Sub SetListPipes(ClearList As Boolean)
        ' On load the collection is new and empty, so False is passed; on a checkbox toggle the
        ' old items must go first or both lists would end up appended together.
        If ClearList Then PipeCollection.Clear()
        With PipeCollection
            If SelectAlls Then
                For Each pipe As PipeIdTypeItem In ListAllPipes
                    .Add(pipe)
                Next
            Else
                For Each pipe As PipeIdTypeItem In ListFittingPipes
                    .Add(pipe)
                Next
            End If
        End With
        ' A non-empty list preselects its first pipe and shows the selection prompt; an empty one
        ' leaves no selection and shows the neutral "..." text.
        If PipeCollection.Count > 0 Then
            CbListPipes.SelectedIndex = 0
            SetStatus(MessageStatus.ValidValue)
        Else
            SetStatus(MessageStatus.None)
        End If
    End Sub
    Private Sub BtnCancel_click(sender As Object, e As RoutedEventArgs)
        Close()
    End Sub

    Private Sub BtnOk_click(sender As Object, e As RoutedEventArgs)
        ' Setting DialogResult makes ShowDialog return True; Cancel leaves it unset, so ShowDialog
        ' returns False.
        DialogResult = True
        Close()
    End Sub

    Private Sub SetStatus(MessStatus As MessageStatus)
        Select Case MessStatus
            Case MessageStatus.None
                Status = "..."
            Case MessageStatus.ValidValue
                Status = "Sélectionnez une canalisation dans la liste..."
            Case MessageStatus.InValidValue
                Status = "Valeur invalid..."
        End Select
    End Sub

    Private Sub CbListPipes_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs)

    End Sub

    Private Sub CkAlls_Click(sender As Object, e As RoutedEventArgs)
        Dim ck As Controls.CheckBox = CType(sender, Controls.CheckBox)
        ' Reads the new checkbox state and rebuilds the list from the matching source.
        SelectAlls = ck.IsChecked.Value
        SetListPipes(True)
    End Sub

#End Region

End Class
End Namespace
