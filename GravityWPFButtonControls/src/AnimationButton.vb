Imports System.Windows.Input
Imports System.Windows.Media.Animation

''' <summary>
''' A button that grows slightly while the mouse is over it and shrinks back when it leaves.
''' </summary>
Public Class AnimationButton
    Inherits Button

    ''' <summary>
    ''' The size while hovered: 8% larger than normal.
    ''' </summary>
    Private Const HOVER_SCALE As Double = 1.08
    Private Shared ReadOnly Duration As New Duration(TimeSpan.FromMilliseconds(150))
    ''' <summary>
    ''' One transform is shared by both axis animations. Because it is a RenderTransform, the growth
    ''' does not change layout, so neighbouring elements do not move.
    ''' </summary>
    Private ReadOnly m_Scale As New ScaleTransform(1, 1)

    Public Sub New()
        ' Centre origin, so the button grows around its middle rather than from its top-left
        ' corner.
        RenderTransformOrigin = New Point(0.5, 0.5)
        RenderTransform = m_Scale
    End Sub

    Protected Overrides Sub OnMouseEnter(e As MouseEventArgs)
        MyBase.OnMouseEnter(e)
        AnimateTo(HOVER_SCALE)
    End Sub

    Protected Overrides Sub OnMouseLeave(e As MouseEventArgs)
        MyBase.OnMouseLeave(e)
        AnimateTo(1)
    End Sub

    Private Sub AnimateTo(Scale As Double)
        ' Each new animation starts from the current animated value. A leave that arrives
        ' mid-growth therefore shrinks smoothly from wherever the scale is at that moment.
        m_Scale.BeginAnimation(ScaleTransform.ScaleXProperty, New DoubleAnimation(Scale, Duration))
        m_Scale.BeginAnimation(ScaleTransform.ScaleYProperty, New DoubleAnimation(Scale, Duration))
    End Sub

End Class
