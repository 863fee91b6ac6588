Imports System.Windows
Imports System.Windows.Controls
Imports Gravity.Wpf.External.Explorer.ViewModels

''' <summary>
''' Logique d'interaction pour TreeNodeEditor.xaml
''' </summary>
Partial Public Class TreeNodeEditor
    Inherits UserControl

    ''' <summary>
    ''' Raised only by the CollectionChanged setter, and only when True is assigned to it.
    ''' </summary>
    Public Event ListChanged(sender As Object)

    Public Property Item As Object
        Get
            Return Me.GetValue(TreeNodeEditor.ItemProperty)
        End Get
        Set(value As Object)
            Me.SetValue(TreeNodeEditor.ItemProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Assigning True raises ListChanged every time, even if the value is already True.
    ''' Assigning False raises nothing. A binding or a direct SetValue on
    ''' CollectionChangedProperty skips this setter and raises no event.
    ''' </summary>
    Public Property CollectionChanged As Boolean
        Get
            Return CBool(Me.GetValue(TreeNodeEditor.CollectionChangedProperty))
        End Get
        Set(value As Boolean)
            Me.SetValue(TreeNodeEditor.CollectionChangedProperty, value)
            If value = True Then
                RaiseEvent ListChanged(Me)
            End If
        End Set
    End Property

    Public Sub New()
        InitializeComponent()

        ' The template's ContentControl binds to Item, so this control is its own binding
        ' source.
        Me.DataContext = Me
    End Sub

    ''' <summary>
    ''' WPF shares a metadata default across every instance. Each editor whose Item is never set
    ''' shows this same Classification object.
    ''' </summary>
    Public Shared ReadOnly ItemProperty As DependencyProperty = DependencyProperty.Register("Item", GetType(Object), GetType(TreeNodeEditor), New PropertyMetadata(New Classification("Title", "25", "Description", "", "", "", Nothing), AddressOf OnSetItemChanged))

    Private Shared Sub OnSetPropertyChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        TryCast(d, TreeNodeEditor).OnSetPropertyChanged(e)
    End Sub

#Disable Warning BC42105 ' La fonction ne retourne pas une valeur sur tous les chemins de code
#Disable Warning BC42106 ' La fonction alimentant l'expression lambda ne retourne pas une valeur sur tous les chemins de code
    Private Sub OnSetPropertyChanged(e As DependencyPropertyChangedEventArgs)
    End Sub
#Enable Warning BC42106 ' La fonction alimentant l'expression lambda ne retourne pas une valeur sur tous les chemins de code
#Enable Warning BC42105 ' La fonction ne retourne pas une valeur sur tous les chemins de code

    Private Shared Sub OnSetItemChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        ' The callback is only registered for this type, so d is always a TreeNodeEditor here.
        TryCast(d, TreeNodeEditor).OnSetItemChanged(e)
    End Sub

#Disable Warning BC42105 ' La fonction ne retourne pas une valeur sur tous les chemins de code
#Disable Warning BC42106 ' La fonction alimentant l'expression lambda ne retourne pas une valeur sur tous les chemins de code
    Private Sub OnSetItemChanged(e As DependencyPropertyChangedEventArgs)
    End Sub
#Enable Warning BC42106 ' La fonction alimentant l'expression lambda ne retourne pas une valeur sur tous les chemins de code
#Enable Warning BC42105 ' La fonction ne retourne pas une valeur sur tous les chemins de code

    Private Sub OnTargetUpdated(sender As Object, e As System.Windows.Data.DataTransferEventArgs)
    End Sub

    ''' <summary>
    ''' Fires after an edit is written into Title or Description. TextBox.Text updates its
    ''' source on LostFocus by default, so this runs when the edit box is left.
    ''' </summary>
    Private Sub OnSourcetUpdated(sender As Object, e As System.Windows.Data.DataTransferEventArgs)
        CollectionChanged = True
    End Sub

    Public Shared ReadOnly CollectionChangedProperty As DependencyProperty = DependencyProperty.Register("CollectionChanged", GetType(Boolean), GetType(TreeNodeEditor), New FrameworkPropertyMetadata(False))

    Private Sub TxtBlock_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ' Marks the click as handled so ancestors do not also react to it.
        e.Handled = True
        ' Swaps the label for its edit box. The template puts each TextBlock and its TextBox
        ' in the same Grid.
        Dim TxtBlk As TextBlock = CType(sender, TextBlock)
        Dim TxtBox As TextBox = GetTextBox(TxtBlk)
        TxtBlk.Visibility = Visibility.Collapsed
        TxtBox.Visibility = Visibility.Visible

        ' SelectAll only runs if the box actually took focus. Otherwise the text stays
        ' unselected.
        If (TxtBox.Focus()) Then
            TxtBox.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Returns the first TextBox in the TextBlock's parent Grid, or Nothing when that Grid has
    ''' none.
    ''' </summary>
    Private Function GetTextBox(ByVal TxtBlk As TextBlock) As TextBox
        Dim TxtGrid As Grid = CType(TxtBlk.Parent, Grid)
        For Each Ctrl As Object In TxtGrid.Children
            If TypeOf Ctrl Is TextBox Then
                Return CType(Ctrl, TextBox)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Runs after the binding has pushed the edited text back. It then restores the read-only
    ''' label.
    ''' </summary>
    Private Sub TxtBox_LostFocus(sender As Object, e As RoutedEventArgs)
        Dim TxtBox As TextBox = CType(sender, TextBox)
        Dim TxtBlk As TextBlock = GetTextBlock(TxtBox)
        TxtBox.Visibility = Visibility.Collapsed
        TxtBlk.Visibility = Visibility.Visible
    End Sub

    ''' <summary>
    ''' Mirror of GetTextBox: returns the first TextBlock in the same Grid, or Nothing.
    ''' </summary>
    Private Function GetTextBlock(ByVal TxtBox As TextBox) As TextBlock
        Dim TxtGrid As Grid = CType(TxtBox.Parent, Grid)
        For Each Ctrl As Object In TxtGrid.Children
            If TypeOf Ctrl Is TextBlock Then
                Return CType(Ctrl, TextBlock)
            End If
        Next
        Return Nothing
    End Function

End Class
