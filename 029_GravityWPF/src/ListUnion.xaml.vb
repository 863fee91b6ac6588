' Shows a dialog window with a fixed list of three union items to pick from, positioned beside its
' owner. The constructor fills UnionCollection and then makes the window its own DataContext, so
' XAML bindings read the window's properties directly. On load the first item is selected and a
' status message is written to the ListUnionVm held in ObjProperties, not to the window's own
' Status property. OK sets DialogResult to True before closing; Cancel only closes.
Imports System
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Imaging
Namespace Gravity.WPF
''' <summary>
''' Interaction logic for ListUnion.xaml
''' </summary>
Partial Public Class ListUnion
    Inherits Window
    Private m_ObjProperties As New ListUnionVm
    Private m_SelectedUnion As UnionItem
    Private m_LimitPreference As Boolean
    Private m_Status As String
    Private m_SelectedIndex As Integer

    ''' <summary>
    ''' Auto-property without change notification, so the binding sees the items only because the
    ''' collection is built before DataContext is assigned.
    ''' </summary>
    Public Property UnionCollection As ObservableCollection(Of UnionItem)

    Public Sub New()
        Me.InitializeComponent()
        Me.UnionCollection = New ObservableCollection(Of UnionItem)
        With Me.UnionCollection
            ' The first image comes from a compiled resource converted to a BitmapImage; the other
            ' two load from relative pack URIs.
            .Add(New UnionItem With {.Image = ImageExtention.ImageExtension.ToBitmapImage(Global.Gravity.WPF.Resources.Resources.Smile), .FamilyName = "Union 1", .Name = "Standard", .Description = "Té 88,5°"})
            .Add(New UnionItem With {.Image = New BitmapImage(New Uri("/Images/Union PE-HD.png", UriKind.Relative)), .FamilyName = "Union 2", .Name = "Standard", .Description = "Embranchement 45°"})
            .Add(New UnionItem With {.Image = New BitmapImage(New Uri("/Images/Cross 310.871.png", UriKind.Relative)), .FamilyName = "Union 3", .Name = "Standard", .Description = "Té Standard"})
        End With
        Me.DataContext = Me
        Me.GetRegValues()

        Dim usNumbers = New CultureInfo(CultureInfo.CurrentUICulture.Name)
        usNumbers.NumberFormat.NumberDecimalSeparator = "."
        usNumbers.NumberFormat.NumberGroupSeparator = "'"
    End Sub
    Private Function LoadImage() As BitmapImage
        Return New BitmapImage(New Uri("/ApplicationName;component/ImageFolderName/ImageName.png"))
    End Function
    Private Sub PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)

    End Sub
    ''' <summary>
    ''' The view model is created by the field initializer, before the constructor body runs, so it
    ''' is never Nothing here.
    ''' </summary>
    Public ReadOnly Property ObjProperties() As ListUnionVm
        Get
            Return m_ObjProperties
        End Get
    End Property

    Public ReadOnly Property SelectedIndex() As Integer
        Get
            ' Reads the combo box's current selection directly instead of a stored copy.
            Return CbListUnion.SelectedIndex
        End Get
    End Property

    Public Property SelectedUnion() As UnionItem
        Get
            Return m_SelectedUnion
        End Get

        Set(value As UnionItem)
            m_SelectedUnion = value
        End Set
    End Property
    Public Property LimitPreference() As Boolean
        Get
            Return m_LimitPreference
        End Get
        Set(ByVal value As Boolean)
            m_LimitPreference = value
        End Set
    End Property

    Public Property Status() As String
        Get
            Return m_Status
        End Get
        Set(value As String)
            m_Status = value
        End Set
    End Property

    Private Enum MessageStatus
        None
        ValidValue
        InValidValue
    End Enum

    Private Sub SetRegValues()
        Dim objProperties_ = Me.ObjProperties
    End Sub
    Private Sub GetRegValues()
        Dim objProperties_ = Me.ObjProperties
    End Sub
    Private Sub Window_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' Places the window just right of its owner, aligned to the top, e.g. owner Left 100 and
        ' Width 400 gives Left 500.
        If Not Me.Owner Is Nothing Then
            Me.Left = Me.Owner.Left + Me.Owner.Width
            Me.Top = Me.Owner.Top
        End If
        ' Only selects when there is an item, so an empty list leaves the combo box with no
        ' selection.
        If Me.UnionCollection.Count > 0 Then
            CbListUnion.SelectedIndex = 0
        End If
        SetStatus(MessageStatus.ValidValue)
    End Sub
    Private Sub BtnCancel_click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Close()
    End Sub
    Private Sub BtnOk_click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' Setting DialogResult makes the caller's ShowDialog return True; Cancel closes without
        ' it, so ShowDialog returns False.
        DialogResult = True
        Close()
    End Sub
    ''' <summary>
    ''' Writes to the view model so bound status text refreshes through its PropertyChanged event;
    ''' ValidValue matches but assigns nothing, so the previous text remains.
    ''' </summary>
    Private Sub SetStatus(MessStatus As MessageStatus)
        Select Case MessStatus
            Case MessageStatus.InValidValue
                m_ObjProperties.Status = "Valeur invalid..."
            Case MessageStatus.ValidValue
            Case MessageStatus.None
                m_ObjProperties.Status = "..."
        End Select
    End Sub

    Private Sub CbListUnions_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)

    End Sub
End Class

End Namespace 'Gravity.WPF
