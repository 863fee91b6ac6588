' Draws a filled pie wedge whose angle in degrees is the Value dependency property. CoerceValue
' clamps Value to 0..359.99, and any change to it triggers a redraw. DefiningGeometry then builds
' the wedge: it starts at the top of the ellipse that fits the render size, sweeps clockwise by
' Value degrees, and closes back through the centre.
Imports System.Windows
Imports System.Windows.Media

Public Class CircularProgress
    Inherits System.Windows.Shapes.Shape
    Private Shared valueMetadata As New FrameworkPropertyMetadata(0.0, FrameworkPropertyMetadataOptions.AffectsRender, Nothing, New CoerceValueCallback(AddressOf CircularProgress.CoerceValue))

    Public Shared ReadOnly ValueProperty As DependencyProperty = _
        DependencyProperty.Register("Value", GetType(Double), GetType(CircularProgress), valueMetadata)



    Public Property Value() As Double
        Get
            Return CDbl(GetValue(ValueProperty))
        End Get
        Set(value As Double)
            SetValue(ValueProperty, value)
        End Set
    End Property

    Private Shared Function CoerceValue(ByVal depObj As DependencyObject, ByVal baseVal As Object) As Object
        ' Clamps the value, so 400 becomes 359.99 and -5 becomes 0. Staying below 360 keeps the
        ' arc's end point apart from its start point; if the two points met, the arc would
        ' collapse.
        Return Math.Max(Math.Min(CDbl(baseVal), 359.99), 0.0)
    End Function

    Protected Overrides ReadOnly Property DefiningGeometry() As Media.Geometry
        Get
            Dim startAngle As Double = 90
            Dim endAngle As Double = 90 - Me.Value
            ' Subtracting the whole stroke thickness leaves half a stroke on each side, which
            ' keeps the stroke inside the bounds. Width 100 with stroke 10 gives a semi-axis of 45
            ' centred at 50. Max stops a thick stroke from giving a negative radius.
            Dim XRadius As Double = Math.Max(0, Me.RenderSize.Width - Me.StrokeThickness)
            Dim YRadius As Double = Math.Max(0, Me.RenderSize.Height - Me.StrokeThickness)

            ' calculates the end points of the arc
            Dim XS As Double = XRadius / 2 * Math.Cos(startAngle * Math.PI / 180)
            Dim YS As Double = YRadius / 2 * Math.Sin(startAngle * Math.PI / 180)
            Dim XE As Double = XRadius / 2 * Math.Cos(endAngle * Math.PI / 180)
            Dim YE As Double = YRadius / 2 * Math.Sin(endAngle * Math.PI / 180)
            Dim Figure As New StreamGeometry

            Using Dr As StreamGeometryContext = Figure.Open
                Dr.BeginFigure(New Point((Me.RenderSize.Width / 2) + XS, (Me.RenderSize.Height / 2) - YS), True, True)
                ' The sweep (startAngle minus endAngle) equals Value. The large-arc flag is set
                ' once it passes 180. Value 90 ends the arc at the rightmost point of the ellipse.
                Dr.ArcTo(New Point((Me.RenderSize.Width / 2) + XE, (Me.RenderSize.Height / 2) - YE), New Size(XRadius / 2, YRadius / 2), 0, startAngle - endAngle > 180, SweepDirection.Clockwise, True, False)
                ' A straight edge to the centre, together with the closed figure, turns the arc
                ' into a wedge.
                Dr.LineTo(New Point(Me.RenderSize.Width / 2, Me.RenderSize.Height / 2), True, False)
            End Using

            Return Figure
        End Get
    End Property


End Class
