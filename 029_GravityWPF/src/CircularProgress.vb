' Draws a filled pie wedge whose sweep is the Value property in degrees, growing clockwise from
' the top of the element. Value changes are clamped by CoerceValue. Because the metadata is
' AffectsRender, each change makes WPF read DefiningGeometry again and redraw the shape.
Imports System.Windows

Namespace Gravity.WPF
 Friend Class CircularProgress
  Inherits Shapes.Shape

  ' Using a DependencyProperty as the backing store for Value.  This enables animation, styling, binding, etc...
  Private Shared valueMetadata As New FrameworkPropertyMetadata(0.0, FrameworkPropertyMetadataOptions.AffectsRender, Nothing, AddressOf CoerceValue)
  Public Shared ReadOnly ValueProperty As DependencyProperty = DependencyProperty.Register("Value", GetType(Double), GetType(CircularProgress), valueMetadata)

  Public Property Value() As Double
    Get
      Return CType(GetValue(ValueProperty), Double)
    End Get
    Set(ByVal value As Double)
      SetValue(ValueProperty, value)
    End Set
  End Property

  ''' <summary>
  ''' Clamps to 0..359.99 so the arc never reaches a full 360, where the start and end points would
  ''' coincide and the arc would draw nothing. For example, 400 becomes 359.99 and -5 becomes 0.
  ''' </summary>
  Private Shared Function CoerceValue(ByVal depObj As DependencyObject, ByVal baseVal As Object) As Object
    Return Math.Max(Math.Min(CType(baseVal, Double), 359.99), 0)
  End Function

  Protected Overrides ReadOnly Property DefiningGeometry() As Media.Geometry
    Get
      Dim angleStart As Double = 90
      Dim angleEnd As Double = angleStart - Value

      ' The ellipse radii shrink by the stroke width so the outline stays inside RenderSize. A
      ' stroke wider than the element gives zero radii.
      Dim dW As Double = Math.Max(0, RenderSize.Width - StrokeThickness)
      Dim dH As Double = Math.Max(0, RenderSize.Height - StrokeThickness)

      Dim dStartX As Double = (dW / 2) * Math.Cos(angleStart * Math.PI / 180)
      Dim dStartY As Double = (dH / 2) * Math.Sin(angleStart * Math.PI / 180)
      Dim dEndX As Double = (dW / 2) * Math.Cos(angleEnd * Math.PI / 180)
      Dim dEndY As Double = (dH / 2) * Math.Sin(angleEnd * Math.PI / 180)

      Dim geom As New Media.StreamGeometry

      Using ctx As Media.StreamGeometryContext = geom.Open
        ctx.BeginFigure(New Point(RenderSize.Width / 2 + dStartX, RenderSize.Height / 2 - dStartY), True, True)
        ctx.ArcTo(New Point(RenderSize.Width / 2 + dEndX, RenderSize.Height / 2 - dEndY), New Size(dW / 2, dH / 2), 0, (angleStart - angleEnd) > 180, Media.SweepDirection.Clockwise, True, False)
        ctx.LineTo(New Point(RenderSize.Width / 2, RenderSize.Height / 2), True, False)
      End Using

      Return geom
    End Get
  End Property

End Class

End Namespace
