Imports System.Windows.Input

''' <summary>
''' Title bar of a window without its own (WindowStyle None): shows TitleContent on its Background,
''' and dragging it moves the window.
''' </summary>
Public Class Header
    Inherits Border

    Public Shared ReadOnly TitleContentProperty As DependencyProperty =
        DependencyProperty.Register("TitleContent", GetType(Object), GetType(Header),
                                    New FrameworkPropertyMetadata(Nothing, AddressOf OnTitleContentChanged))

    Public Property TitleContent As Object
        Get
            Return GetValue(TitleContentProperty)
        End Get
        Set(value As Object)
            SetValue(TitleContentProperty, value)
        End Set
    End Property

    Private Shared Sub OnTitleContentChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        CType(d, Header).Child = New ContentPresenter With {.Content = e.NewValue}
    End Sub

    Protected Overrides Sub OnMouseLeftButtonDown(e As MouseButtonEventArgs)
        MyBase.OnMouseLeftButtonDown(e)
        Dim owner As Window = Window.GetWindow(Me)
        If owner IsNot Nothing AndAlso e.ButtonState = MouseButtonState.Pressed Then owner.DragMove()
    End Sub

End Class
