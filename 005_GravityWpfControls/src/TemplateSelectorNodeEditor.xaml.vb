' Provides a node editor that exposes the same four text properties and CollectionChanged flag as
' NodeEditor, plus a TypeSelector value that picks which content template is displayed. Setting
' TypeSelector through its CLR property stores the value, asks the control's
' ContentTemplateSelector for a template for it, assigns that template and resets NodeTitle. A
' change made through the property system instead reaches OnSetItemChanged, which passes it to an
' empty SetValues. Editing works as in NodeEditor: a clicked TextBlock swaps for the TextBox in
' its Grid, and a write-back to the source raises ListChanged.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media.Animation

Public Class TemplateSelectorNodeEditor

#Region "constructor"

    ''' <summary>
    ''' Gives the inner content this control as DataContext while the control keeps its parent's, so
    ''' outer bindings on these properties still resolve against the parent's data.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' le contenu a le contrôle pour Datacontext; le contrôle garde celui de son parent
        DirectCast(Me.Content, FrameworkElement).DataContext = Me

        ' The implicit conversion requires the content root to be a ContentControl; any other root
        ' type makes the constructor throw.
        Dim _contentControl As ContentControl = Me.Content

    End Sub

#End Region


#Region "Events"

    Public Event ListChanged(sender As Object)

#End Region


#Region "Dependency Properties"

    ''' <summary>
    ''' Shows "TITRE" until set; all four text properties share one change callback.
    ''' </summary>
    Public Shared ReadOnly NodeTitleProperty As DependencyProperty =
            DependencyProperty.Register("NodeTitle",
                           GetType(String),
                           GetType(TemplateSelectorNodeEditor),
                           New PropertyMetadata("TITRE", AddressOf OnSetPropertyChanged))

    Public Shared ReadOnly CFCProperty As DependencyProperty =
            DependencyProperty.Register("CFC",
                           GetType(String),
                           GetType(TemplateSelectorNodeEditor),
                           New PropertyMetadata("CFC", AddressOf OnSetPropertyChanged))

    Public Shared ReadOnly DescriptionProperty As DependencyProperty =
            DependencyProperty.Register("Description",
                           GetType(String),
                           GetType(TemplateSelectorNodeEditor),
                           New PropertyMetadata("Description", AddressOf OnSetPropertyChanged))

    Public Shared ReadOnly IconProperty As DependencyProperty =
            DependencyProperty.Register("Icon",
                           GetType(String),
                           GetType(TemplateSelectorNodeEditor),
                           New PropertyMetadata("Icon", AddressOf OnSetPropertyChanged))


    ''' <summary>
    ''' Defaults to SousCategorie. A binding or direct SetValue runs OnSetItemChanged but bypasses
    ''' the CLR setter, so the template is not reselected in that case.
    ''' </summary>
    Public Shared ReadOnly TypeSelectorProperty As DependencyProperty =
           DependencyProperty.Register("TypeSelector",
                           GetType(ItemSelector),
                           GetType(TemplateSelectorNodeEditor),
                           New PropertyMetadata(ItemSelector.SousCategorie, AddressOf OnSetItemChanged))

    ''' <summary>
    ''' Has no callback, so ListChanged comes only from the CLR setter.
    ''' </summary>
    Public Shared ReadOnly CollectionChangedProperty As DependencyProperty =
            DependencyProperty.Register("CollectionChanged",
                           GetType(Boolean),
                           GetType(TemplateSelectorNodeEditor),
                            New FrameworkPropertyMetadata(False))

#End Region

#Region "private Function-Sub"


    ''' <summary>
    ''' Forwards the change to the instance overload; the owner type is always this control.
    ''' </summary>
    Private Shared Sub OnSetPropertyChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)

        Dim TypedDObject As TemplateSelectorNodeEditor = TryCast(d, TemplateSelectorNodeEditor)
        TypedDObject.OnSetPropertyChanged(e)

    End Sub

    ''' <summary>
    ''' The body is empty, so changes to the four text properties trigger nothing here.
    ''' </summary>
    Private Sub OnSetPropertyChanged(ByVal e As DependencyPropertyChangedEventArgs)
    End Sub

    Private Shared Sub OnSetItemChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)

        Dim TypedDObject As TemplateSelectorNodeEditor = TryCast(d, TemplateSelectorNodeEditor)
        TypedDObject.OnSetItemChanged(e)

    End Sub

    ''' <summary>
    ''' Passes the new ItemSelector, boxed as Object, on to SetValues.
    ''' </summary>
    Private Sub OnSetItemChanged(ByVal e As DependencyPropertyChangedEventArgs)
        SetValues(e.NewValue)
    End Sub

    ''' <summary>
    ''' The body is empty, so a TypeSelector change that arrives through the property system has no
    ''' effect beyond the stored value.
    ''' </summary>
    Private Sub SetValues(ByVal Item As Object)

    End Sub

#End Region

#Region "public Properties"

    Public Property NodeTitle() As String
        Get
            ' Unlike CStr, calling ToString throws NullReferenceException if the property holds
            ' Nothing. The same holds for the other three text getters.
            Return GetValue(NodeTitleProperty).ToString
        End Get
        Set(value As String)
            ' Writes without comparing first; WPF raises the change callback only when the
            ' effective value actually differs.
            SetValue(NodeTitleProperty, value)
        End Set
    End Property

    Public Property CFC() As String
        Get
            Return GetValue(CFCProperty).ToString
        End Get
        Set(value As String)
            SetValue(CFCProperty, value)
        End Set
    End Property

    Public Property Description() As String
        Get
            Return GetValue(DescriptionProperty).ToString
        End Get
        Set(value As String)
            SetValue(DescriptionProperty, value)
        End Set
    End Property

    Public Property Icon() As String
        Get
            Return GetValue(IconProperty).ToString
        End Get
        Set(value As String)
            SetValue(IconProperty, value)
        End Set
    End Property

    Public Property CollectionChanged As Boolean
        Get
            Return GetValue(CollectionChangedProperty)
        End Get
        Set(ByVal value As Boolean)
            SetValue(CollectionChangedProperty, value)
            ' Fires on every True assignment, after the value has been stored.
            If value Then RaiseEvent ListChanged(Me)
        End Set
    End Property

    Public Property TypeSelector() As ItemSelector
        Get
            Return GetValue(TypeSelectorProperty)
        End Get
        Set(value As ItemSelector)

            ' The value is stored first. ContentTemplateSelector must be set beforehand, or the
            ' next line throws. SelectTemplate receives the enum value as its item and this
            ' control as its container.
            SetValue(TypeSelectorProperty, value)
            Me.ContentTemplate = Me.ContentTemplateSelector.SelectTemplate(value, Me)
            ' Each assignment overwrites NodeTitle with this literal, replacing any title set
            ' before.
            Me.NodeTitle = "NodeTitle"

        End Set
    End Property

#End Region

#Region "private device"

    Private Sub OnTargetUpdated(sender As Object, e As System.Windows.Data.DataTransferEventArgs)
    End Sub

    ''' <summary>
    ''' SourceUpdated follows a binding write-back, and going through the CLR property raises
    ''' ListChanged.
    ''' </summary>
    Private Sub OnSourcetUpdated(sender As Object, e As System.Windows.Data.DataTransferEventArgs)
        CollectionChanged = True
    End Sub


#End Region

#Region "device textbox/blcok"

    ''' <summary>
    ''' Marks the click handled so ancestors don't receive it, swaps the TextBlock for its sibling
    ''' TextBox, and selects all text only when focus succeeds.
    ''' </summary>
    Private Sub TxtBlock_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)

        e.Handled = True

        Dim _txtBlock As TextBlock = DirectCast(sender, TextBlock)
        Dim _txtBox As TextBox = GetTextBox(_txtBlock)

        _txtBlock.Visibility = Windows.Visibility.Collapsed
        _txtBox.Visibility = Windows.Visibility.Visible

        If _txtBox.Focus Then _txtBox.SelectAll()

    End Sub

    Private Function GetTextBox(ByVal TxtBlk As TextBlock) As TextBox

        ' The parent must be a Grid; the implicit conversion throws for any other type.
        Dim ParentGrid As Grid = TxtBlk.Parent

        ' The first TextBox among the children wins, so each Grid should hold one editable pair.
        For Each element In ParentGrid.Children

            If TypeOf element Is TextBox Then

                Return DirectCast(element, TextBox)

            End If

        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Reverses the click swap; the displayed text is left to the binding.
    ''' </summary>
    Private Sub TxtBox_LostFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)

        Dim _txtBox As TextBox = DirectCast(sender, TextBox)
        Dim _txtBlock As TextBlock = GetTextBlock(_txtBox)

        _txtBox.Visibility = Windows.Visibility.Collapsed
        _txtBlock.Visibility = Windows.Visibility.Visible

    End Sub

    Private Function GetTextBlock(ByVal TxtBox As TextBox) As TextBlock

        Dim ParentGrid As Grid = TxtBox.Parent

        ' The first TextBlock in child order is returned; Nothing means the Grid has none.
        For Each element In ParentGrid.Children

            If TypeOf element Is TextBlock Then

                Return DirectCast(element, TextBlock)

            End If

        Next

        Return Nothing

    End Function

#End Region

End Class
