' Lets the user pick a pipe and then one of that pipe's elbows, from lists the caller sets through
' ListPipes and ListElbows before the window loads. The window is its own data context and raises
' PropertyChanged from each setter. On load it sits against its owner's right edge, copies every
' pipe into PipeCollection, selects the first pipe and builds ElbowCollection for the selected
' pipe. Later pipe selections rebuild the elbow list. The caller reads the choice afterwards
' through the selection properties and the dialog result.
Imports System.Windows
Imports System.Windows.Controls
Imports System.ComponentModel
Imports Gravity.WPF.ImageExtention

Namespace Gravity.WPF
Public Class PreferencePipes
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Chooses which status text SetStatus shows.
    ''' </summary>
    Private Enum MessageStatus
        None
        ValidValue
        InValidValue
    End Enum

    Private m_SelectedPipe As PipeIdTypeItem
    Private m_SelectedElbow As ElbowIdTypeItem
    Private m_SelectedIndexRule As Integer

    Public Sub New()
        InitializeComponent()
        Me.DataContext = Me
    End Sub

    ''' <summary>
    ''' Status line text; the setter notifies so a bound display updates.
    ''' </summary>
    Public Property Status As String
        Get
            Return m_Status
        End Get
        Set(ByVal value As String)
            m_Status = value
            Me.NotifyPropertyChanged("Status")
        End Set
    End Property
    Private m_Status As String

    Public Property SelectedPipe As PipeIdTypeItem
        Get
            Return m_SelectedPipe
        End Get
        Set(ByVal value As PipeIdTypeItem)
            m_SelectedPipe = value
            Me.NotifyPropertyChanged("SelectedPipe")
        End Set
    End Property
    ''' <summary>
    ''' Filled from ListPipes on load. As an ObservableCollection it reports each Add and Clear to
    ''' whatever watches it.
    ''' </summary>
    Public Property PipeCollection As System.Collections.ObjectModel.ObservableCollection(Of PipeIdTypeItem)
        Get
            Return m_PipeCollection
        End Get
        Set(ByVal Value As System.Collections.ObjectModel.ObservableCollection(Of PipeIdTypeItem))
            m_PipeCollection = Value
            Me.NotifyPropertyChanged("PipeCollection")
        End Set
    End Property
    Private m_PipeCollection As System.Collections.ObjectModel.ObservableCollection(Of PipeIdTypeItem)

    ''' <summary>
    ''' Caller-supplied source for the pipe list. It must be set before the window loads, because
    ''' For Each over Nothing throws.
    ''' </summary>
    Public Property ListPipes() As System.Collections.Generic.List(Of PipeIdTypeItem)
        Get
            Return m_ListPipes
        End Get
        Set(ByVal Value As System.Collections.Generic.List(Of PipeIdTypeItem))
            m_ListPipes = Value
            Me.NotifyPropertyChanged("ListPipes")
        End Set
    End Property
    Private m_ListPipes As System.Collections.Generic.List(Of PipeIdTypeItem)
    ''' <summary>
    ''' Read straight from the combo box, so it gives the current selection even without a binding.
    ''' </summary>
    Public ReadOnly Property SelectedIndexPipe() As Integer
        Get
            Return Me.CbListPipes.SelectedIndex
        End Get
    End Property

    Public Property SelectedElbow As ElbowIdTypeItem
        Get
            Return m_SelectedElbow
        End Get
        Set(ByVal value As ElbowIdTypeItem)
            m_SelectedElbow = value
            Me.NotifyPropertyChanged("SelectedElbow")
        End Set
    End Property
    Public Property ElbowCollection As System.Collections.ObjectModel.ObservableCollection(Of ElbowIdTypeItem)
        Get
            Return m_ElbowCollection
        End Get
        Set(ByVal Value As System.Collections.ObjectModel.ObservableCollection(Of ElbowIdTypeItem))
            m_ElbowCollection = Value
            Me.NotifyPropertyChanged("ElbowCollection")
        End Set
    End Property
    Private m_ElbowCollection As System.Collections.ObjectModel.ObservableCollection(Of ElbowIdTypeItem)

    ''' <summary>
    ''' Caller-supplied list of elbows for all pipes. Only those whose IdPipe matches the selected
    ''' pipe's Id are shown.
    ''' </summary>
    Public Property ListElbows() As System.Collections.Generic.List(Of ElbowIdTypeItem)
        Get
            Return m_ListElbows
        End Get
        Set(ByVal Value As System.Collections.Generic.List(Of ElbowIdTypeItem))
            m_ListElbows = Value
            Me.NotifyPropertyChanged("ListElbows")
        End Set
    End Property
    Private m_ListElbows As System.Collections.Generic.List(Of ElbowIdTypeItem)
    ''' <summary>
    ''' Index 0 is always the inserted swap entry, so real elbows start at index 1.
    ''' </summary>
    Public ReadOnly Property SelectedIndexElbow() As Integer
        Get
            Return Me.CbListElbows.SelectedIndex
        End Get
    End Property
    Public ReadOnly Property SelectedIndexRule() As Integer
        Get
            ' Converts the selected elbow's IndexRule to a zero-based value; for example,
            ' IndexRule 3 gives 2. With no elbow selected, the cast yields Nothing and reading
            ' IndexRule throws.
            Return (DirectCast(Me.CbListElbows.SelectedItem, ElbowIdTypeItem).IndexRule - 1)
        End Get
    End Property
#Region "InotifyPropertyChanged Members"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region
#Region "Méthodes privées"
    Protected Sub NotifyPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#End Region
#Region "Méthodes Ws-Plugin-Html Menu"
    Private Sub Window_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' Places the window against the owner's right edge at the same top. For example, an owner
        ' at Left 100 with Width 400 puts this window at Left 500.
        If Not (Me.Owner Is Nothing) Then
            Me.Left = Me.Owner.Left + Me.Owner.Width
            Me.Top = Me.Owner.Top
        End If

        ' Loads ListPipes and ListItems
        Me.PipeCollection = New System.Collections.ObjectModel.ObservableCollection(Of PipeIdTypeItem)
        ' The pipes must be loaded and the first one selected before the elbows are built.
        ' SetListElbows filters by SelectedPipe.Id and throws if SelectedPipe is still Nothing.
        Me.SetListPipes(False)
        Me.ElbowCollection = New System.Collections.ObjectModel.ObservableCollection(Of ElbowIdTypeItem)
        Me.SetListElbows(False, SelectedPipe)
    End Sub
    Private Sub SetListPipes(ClearList As Boolean)
        ' Clearing is optional, so the first load just fills the new empty collection.
        If ClearList Then Me.PipeCollection.Clear()

        With Me.PipeCollection
            Dim Ppipe As PipeIdTypeItem
            For Each Ppipe In Me.ListPipes
                .Add(Ppipe)
            Next
        End With
        If Me.PipeCollection.Count > 0 Then
            ' With at least one pipe, the first is selected and the prompt text is shown; an empty
            ' list leaves the placeholder status.
            Me.CbListPipes.SelectedIndex = 0
            Me.SetStatus(MessageStatus.ValidValue)
        Else
            Me.SetStatus(MessageStatus.None)
        End If

    End Sub
    Private Sub SetListElbows(ClearList As Boolean, SelectedPipe As PipeIdTypeItem)
        If ClearList Then Me.ElbowCollection.Clear()
        ' A swap entry is always put first, ahead of the pipe's own elbows. Its pipe and elbow ids
        ' are 0 and its description says it swaps positions 1 and 2.
        Dim ItemInverse As ElbowIdTypeItem = New ElbowIdTypeItem
        With ItemInverse
            .IdPipe = 0
            .IdElbow = 0
            .Image = Gravity.WPF.Resources.Resources.Inverse.ToImageSource
            .Description = "Inverse la position 1 et 2"

        End With
        Me.ElbowCollection.Add(ItemInverse)
        With Me.ElbowCollection
            Dim Pelbow As ElbowIdTypeItem
            For Each Pelbow In Me.ListElbows
                ' For example, elbows with IdPipe 3, 3 and 5 and a selected pipe with Id 3 give a
                ' list of the swap entry plus the two elbows for pipe 3.
                If Pelbow.IdPipe = SelectedPipe.Id Then .Add(Pelbow)
            Next

        End With
        If Me.ElbowCollection.Count > 0 Then
            ' Because the swap entry is always added first, index 0 selects that entry after each
            ' rebuild.
            Me.CbListElbows.SelectedIndex = 0
            Me.SetStatus(MessageStatus.ValidValue)
        Else
            Me.SetStatus(MessageStatus.None)
        End If

    End Sub
    Private Sub BtnCancel_click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Me.Close()
    End Sub
    Private Sub BtnOk_click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' A true DialogResult tells the caller of ShowDialog that the choice was accepted; Cancel
        ' leaves it unset.
        Me.DialogResult = True
        Me.Close()
    End Sub
#End Region
    Private Sub CbListPipes_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        ' These guards skip the rebuild until the window is loaded and both collections and a
        ' selected pipe exist. Otherwise the elbow list is cleared and refilled for the newly
        ' selected pipe.
        If Not Me.IsLoaded Then Exit Sub
        If Me.SelectedPipe Is Nothing Then Exit Sub
        If Me.PipeCollection Is Nothing Then Exit Sub
        If Me.ElbowCollection Is Nothing Then Exit Sub
        Me.SetListElbows(True, SelectedPipe)
    End Sub
    Private Sub SetStatus(ByVal MessStatus As MessageStatus)
        ' Maps each status case to its display text; any other value leaves Status unchanged.
        Select Case MessStatus
            Case MessageStatus.None
                Me.Status = "..."
            Case MessageStatus.ValidValue
                Me.Status = "Sélectionnez dans les listes..."
            Case MessageStatus.InValidValue
                Me.Status = "Valeur invalid..."
        End Select
    End Sub

End Class
End Namespace
