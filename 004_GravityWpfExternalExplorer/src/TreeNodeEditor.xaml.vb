' User control that edits one tree node held in Item. Each field shows as a TextBlock that swaps
' to its sibling TextBox on click and swaps back on lost focus. When a binding writes an edit back
' to its source, the control sets CollectionChanged, and that raises ListChanged so a host can
' react.
Imports System.Windows.Controls
Imports System.Windows
Imports System.Windows.Input

Partial Public Class TreeNodeEditor
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' The default Item is one Classification created once for the type; WPF shares metadata
    ''' defaults across all instances until Item is set.
    ''' </summary>
    Public Shared ReadOnly ItemProperty As DependencyProperty = DependencyProperty.Register("Item", GetType(Object), GetType(TreeNodeEditor),
                                                                                  New PropertyMetadata(New ViewModels.Classification("Title", "25", "Description",
                                                                                                                          "", "", "", Nothing), AddressOf OnSetItemChanged))

    Public Shared ReadOnly CollectionChangedProperty As DependencyProperty = DependencyProperty.Register("CollectionChanged", GetType(Boolean), GetType(TreeNodeEditor),
                                                                                               New FrameworkPropertyMetadata(False))

    Public Event ListChanged(ByVal sender As Object)

    Public Sub New()
        InitializeComponent()
        ' Makes the control its own DataContext, so bindings without an explicit source resolve
        ' against Item and CollectionChanged.
        Me.DataContext = Me
    End Sub

    Public Property Item() As Object
        Get
            Return CObj(GetValue(ItemProperty))
        End Get
        Set(ByVal value As Object)
            SetValue(ItemProperty, value)
        End Set
    End Property

    Public Property CollectionChanged() As Boolean
        Get
            Return CBool(GetValue(CollectionChangedProperty))
        End Get
        Set(ByVal value As Boolean)
            SetValue(CollectionChangedProperty, value)
            ' ListChanged fires on every assignment of True through this wrapper, even if the
            ' value was already True; bindings that call SetValue directly bypass it and raise
            ' nothing.
            If value = True Then RaiseEvent ListChanged(Me)
        End Set
    End Property

    Private Shared Sub OnSetPropertyChanged(ByVal d As DependencyObject,
                                            ByVal e As DependencyPropertyChangedEventArgs)
        TryCast(d, TreeNodeEditor).OnSetPropertyChanged(e)
    End Sub

    Private Sub OnSetPropertyChanged(ByVal e As DependencyPropertyChangedEventArgs)
    End Sub

    Private Shared Sub OnSetItemChanged(ByVal d As DependencyObject,
                                            ByVal e As DependencyPropertyChangedEventArgs)
        TryCast(d, TreeNodeEditor).OnSetItemChanged(e)
    End Sub
    Private Sub OnSetItemChanged(ByVal e As DependencyPropertyChangedEventArgs)
    End Sub
    Private Sub OnTargetUpdated(ByVal sender As Object, ByVal e As System.Windows.Data.DataTransferEventArgs)
    End Sub
    Private Sub OnSourcetUpdated(ByVal sender As Object, ByVal e As System.Windows.Data.DataTransferEventArgs)
        ' Setting through the CLR wrapper rather than SetValue is what raises ListChanged for each
        ' source update.
        CollectionChanged = True
    End Sub
    Private Sub TxtBlock_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' Marks the click handled so it stops routing to parent elements.
        e.Handled = True
        Dim txtblk = CType(sender, TextBlock)
        Dim txtbox = GetTextBox(txtblk)
        txtblk.Visibility = Visibility.Collapsed
        txtbox.Visibility = Visibility.Visible
        ' SelectAll runs only if focus succeeded, so the whole text is selected, ready to be typed
        ' over.
        If txtbox.Focus Then
            txtbox.SelectAll()
        End If
    End Sub
    Private Function GetTextBox(TxtBlk As TextBlock) As TextBox
        ' Assumes the TextBlock sits directly in a Grid, or the cast throws InvalidCastException;
        ' the first TextBox child is the one edited.
        Dim parentGrid = CType(TxtBlk.Parent, Grid)
        For Each item As Object In parentGrid.Children
            If TypeOf item Is TextBox Then
                Return CType(item, TextBox)
            End If
        Next
        Return Nothing
    End Function
    Private Sub TxtBox_LostFocus(sender As Object, e As RoutedEventArgs)
        Dim txtBox = CType(sender, TextBox)

        Dim txtblk = GetTextBlock(txtBox)
        ' Reverses the click handler's swap, using the first TextBlock in the same Grid.
        txtBox.Visibility = Visibility.Collapsed
        txtblk.Visibility = Visibility.Visible
    End Sub
    Private Function GetTextBlock(TxtBox As TextBox) As TextBlock
        Dim parentGrid = CType(TxtBox.Parent, Grid)
        For Each item As Object In parentGrid.Children
            If TypeOf item Is TextBlock Then
                Return CType(item, TextBlock)
            End If
        Next
        Return Nothing
    End Function
End Class
