' Draws a pie-slice shape whose swept angle is the Value dependency property, in degrees. Value is
' clamped on each set and marked AffectsRender, so each change re-runs DefiningGeometry, which
' builds a closed wedge from the top of the ellipse clockwise by Value degrees and back to the
' centre.
Option Strict On
Option Explicit On
Option Infer On

Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Shapes

Public Class CircularProgress
    Inherits Shape

    Private Shared valueMetadata As New FrameworkPropertyMetadata(CDbl(0), FrameworkPropertyMetadataOptions.AffectsRender, Nothing, New CoerceValueCallback(AddressOf CoerceValue))

    Public Shared ReadOnly ValueProperty As DependencyProperty = DependencyProperty.Register("Value", GetType(Double), GetType(CircularProgress), valueMetadata)

    Public Property Value() As Double
        Get
            Return CDbl(GetValue(ValueProperty))
        End Get
        Set(ByVal value As Double)
            SetValue(ValueProperty, value)
        End Set
    End Property

    Private Shared Function CoerceValue(ByVal depObj As DependencyObject, ByVal baseVal As Object) As Object
        ' Clamps to 0 through 359.99, because at a full 360 the arc's start and stop points would
        ' coincide and the arc would not be drawn.
        Return Math.Max(Math.Min(CDbl(baseVal), 359.99), 0)
    End Function

    Protected Overrides ReadOnly Property DefiningGeometry() As Media.Geometry
        Get
            Dim startAngle As Double = 90
            ' Y is subtracted below, so 90 degrees is the top; for a 100 by 100 shape with no
            ' stroke and Value 90, the stop angle is 0 and the arc runs clockwise from (50, 0) to
            ' (100, 50).
            Dim stopAngle As Double = 90 - Value
            Dim width As Double = Math.Max(0, RenderSize.Width - StrokeThickness)
            Dim height As Double = Math.Max(0, RenderSize.Height - StrokeThickness)
            Dim startPoint As New Point((RenderSize.Width / 2) + (width / 2) * Math.Cos((startAngle * Math.PI) / 180), (RenderSize.Height / 2) - (height / 2) * Math.Sin((startAngle * Math.PI) / 180))
            Dim stopPoint As New Point((RenderSize.Width / 2) + (width / 2) * Math.Cos((stopAngle * Math.PI) / 180), (RenderSize.Height / 2) - (height / 2) * Math.Sin((stopAngle * Math.PI) / 180))

            Dim geometry As New StreamGeometry()
            Using context As StreamGeometryContext = geometry.Open()
                context.BeginFigure(New Point((RenderSize.Width / 2) + (width / 2) * Math.Cos((startAngle * Math.PI) / 180), (RenderSize.Height / 2) - (height / 2) * Math.Sin((startAngle * Math.PI) / 180)), True, True)

                ' The large-arc flag is set once the sweep exceeds 180 degrees, and the line back
                ' to the centre plus the closed, filled figure make a solid wedge.
                context.ArcTo(stopPoint, New Size(width / 2, height / 2), 0, (startAngle - stopAngle > 180), SweepDirection.Clockwise, True, False)
                context.LineTo(New Point(RenderSize.Width / 2, RenderSize.Height / 2), True, False)
            End Using
            Return geometry
        End Get
    End Property
End Class
