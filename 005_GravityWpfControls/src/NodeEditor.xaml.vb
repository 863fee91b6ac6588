' Provides an editable node card as a WPF user control: four text dependency properties (title,
' CFC, description, icon) that the inner content binds to, plus a CollectionChanged flag. Each
' field is shown as a TextBlock that a click swaps for the TextBox sharing its Grid. Losing focus
' swaps the TextBox back. When a binding writes an edited value back to its source, the
' SourceUpdated handler sets CollectionChanged to True, and the setter then raises ListChanged so
' the host can react.
Option Compare Text

Imports System.Windows
Imports System.Windows.Controls

Public Class NodeEditor

#Region "constructor"

    ''' <summary>
    ''' Only the inner content gets the control as DataContext, so its fields bind to this control's
    ''' properties while a binding the parent places on those properties still resolves against the
    ''' parent's data.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' le contenu a le contrôle pour Datacontext; le contrôle garde celui de son parent
        DirectCast(Me.Content, FrameworkElement).DataContext = Me

    End Sub

#End Region


#Region "Events"

    ''' <summary>
    ''' Raised only from the CLR setter of CollectionChanged, and on every True assignment, even
    ''' when the value was already True.
    ''' </summary>
    Public Event ListChanged(sender As Object)

#End Region


#Region "Dependency Properties"

    ''' <summary>
    ''' Shows "TITRE" until a value is set or bound. All four text properties share the same change
    ''' callback.
    ''' </summary>
    Public Shared ReadOnly NodeTitleProperty As DependencyProperty =
            DependencyProperty.Register("NodeTitle",
                           GetType(String),
                           GetType(NodeEditor),
                           New PropertyMetadata("TITRE", AddressOf OnSetTextChanged))

    Public Shared ReadOnly CFCProperty As DependencyProperty =
            DependencyProperty.Register("CFC",
                           GetType(String),
                           GetType(NodeEditor),
                           New PropertyMetadata("CFC", AddressOf OnSetTextChanged))

    Public Shared ReadOnly DescriptionProperty As DependencyProperty =
            DependencyProperty.Register("Description",
                           GetType(String),
                           GetType(NodeEditor),
                           New PropertyMetadata("Description", AddressOf OnSetTextChanged))

    Public Shared ReadOnly IconProperty As DependencyProperty =
            DependencyProperty.Register("Icon",
                           GetType(String),
                           GetType(NodeEditor),
                           New PropertyMetadata("Icon", AddressOf OnSetTextChanged))

    ''' <summary>
    ''' Has no change callback, so a binding or a direct SetValue changes the flag without raising
    ''' ListChanged.
    ''' </summary>
    Public Shared ReadOnly CollectionChangedProperty As DependencyProperty =
            DependencyProperty.Register("CollectionChanged",
                           GetType(Boolean),
                           GetType(NodeEditor),
                            New FrameworkPropertyMetadata(False))

#End Region


#Region "private properties"

    ''' <summary>
    ''' WPF calls this shared callback with the owning control, which is always a NodeEditor because
    ''' that is the only owner type registered. It hands the change to the instance overload.
    ''' </summary>
    Private Shared Sub OnSetTextChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)

        Dim TypedDObject As NodeEditor = TryCast(d, NodeEditor)
        TypedDObject.OnSetTextChanged(e)

    End Sub

    ''' <summary>
    ''' The body is empty, so changes to the four text properties trigger nothing beyond what their
    ''' bindings do.
    ''' </summary>
    Private Sub OnSetTextChanged(ByVal e As DependencyPropertyChangedEventArgs)
    End Sub

    Private _NodeTitle As String
    Private _CFC As String
    Private _Description As String
    Private _Icon As String

#End Region


#Region "public Properties"

    Public Property NodeTitle As String
        Get
            Return CStr(GetValue(NodeTitleProperty))
        End Get
        Set(ByVal value As String)
            ' The comparison is ordinal against the current value, so a case-only change, an empty
            ' string or Nothing is still written.
            If Not String.Equals(value, CStr(GetValue(NodeTitleProperty))) Then
                SetValue(NodeTitleProperty, value)
            End If
        End Set
    End Property

    Public Property CFC As String
        Get
            Return CStr(GetValue(CFCProperty))
        End Get
        Set(ByVal value As String)
            If Not String.Equals(value, CStr(GetValue(CFCProperty))) Then
                SetValue(CFCProperty, value)
            End If
        End Set
    End Property

    Public Property Description As String
        Get
            Return CStr(GetValue(DescriptionProperty))
        End Get
        Set(ByVal value As String)
            If Not String.Equals(value, CStr(GetValue(DescriptionProperty))) Then
                SetValue(DescriptionProperty, value)
            End If
        End Set
    End Property

    Public Property Icon As String
        Get
            Return CStr(GetValue(IconProperty))
        End Get
        Set(ByVal value As String)
            If Not String.Equals(value, CStr(GetValue(IconProperty))) Then
                SetValue(IconProperty, value)
            End If
        End Set
    End Property

    Public Property CollectionChanged As Boolean
        Get
            ' Returns the boxed Boolean from the property store, converted implicitly.
            Return GetValue(CollectionChangedProperty)
        End Get
        Set(ByVal value As Boolean)
            SetValue(CollectionChangedProperty, value)
            ' The value is stored before the event fires, so a handler reading CollectionChanged
            ' sees True.
            If value Then RaiseEvent ListChanged(Me)
        End Set
    End Property

#End Region


#Region "private device"


    Private Sub OnTargetUpdated(sender As Object, e As System.Windows.Data.DataTransferEventArgs)

    End Sub

    ''' <summary>
    ''' SourceUpdated fires after a binding has pushed an edited value back to its source. Going
    ''' through the CLR property rather than SetValue is what makes ListChanged fire.
    ''' </summary>
    Private Sub OnSourcetUpdated(sender As Object, e As System.Windows.Data.DataTransferEventArgs)

        CollectionChanged = True

    End Sub


    ''' <summary>
    ''' Marking the event handled stops the click from bubbling to ancestors. The text is selected
    ''' only if Focus succeeded, so typing replaces the whole value.
    ''' </summary>
    Private Sub TxtBlock_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)

        e.Handled = True

        Dim _txtBlock As TextBlock = DirectCast(sender, TextBlock)
        ' The TextBlock must sit in a Grid that also holds a TextBox; otherwise the visibility
        ' change below has no box to act on.
        Dim _txtBox As TextBox = GetTextBox(_txtBlock)

        _txtBlock.Visibility = Visibility.Collapsed
        _txtBox.Visibility = Visibility.Visible

        If _txtBox.Focus Then _txtBox.SelectAll()

    End Sub

    Private Function GetTextBox(ByVal TxtBlk As TextBlock) As TextBox

        ' Parent is converted implicitly to Grid, so any other parent type throws
        ' InvalidCastException.
        Dim ParentGrid As Grid = TxtBlk.Parent

        ' The first TextBox in child order wins, so each Grid should hold exactly one editable
        ' pair.
        For Each element In ParentGrid.Children

            If TypeOf element Is TextBox Then

                Return DirectCast(element, TextBox)

            End If

        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Reverses the swap done on click; the bound text itself is left to the binding.
    ''' </summary>
    Private Sub TxtBox_LostFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)

        Dim _txtBox As TextBox = DirectCast(sender, TextBox)
        Dim _txtBlock As TextBlock = GetTextBlock(_txtBox)

        _txtBox.Visibility = Visibility.Collapsed
        _txtBlock.Visibility = Visibility.Visible

    End Sub

    ''' <summary>
    ''' Mirrors GetTextBox: it returns the first TextBlock among the Grid's children, or Nothing if
    ''' there is none.
    ''' </summary>
    Private Function GetTextBlock(ByVal TxtBox As TextBox) As TextBlock

        Dim ParentGrid As Grid = TxtBox.Parent

        For Each element In ParentGrid.Children

            If TypeOf element Is TextBlock Then

                Return DirectCast(element, TextBlock)

            End If

        Next

        Return Nothing

    End Function


#End Region


End Class
