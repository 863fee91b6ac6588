' Shared helpers that find an ancestor in the visual tree and convert values and pointer positions
' into angles, snapping pointer angles to 5 degree steps.
Imports System.Windows

Namespace Gravity.WPF
 Friend NotInheritable Class MyHelper

  Private Sub New()
  End Sub

  ''' <summary>
  ''' The search starts at the parent, not at current itself. It returns Nothing when it reaches the
  ''' root or a parent that is not a FrameworkElement.
  ''' </summary>
  Public Shared Function FindParent(Of T As FrameworkElement)(ByVal current As FrameworkElement) As T
    Do
      current = TryCast(System.Windows.Media.VisualTreeHelper.GetParent(current), FrameworkElement)
      If TypeOf current Is T Then
        Return DirectCast(current, T)
      End If
    Loop While current IsNot Nothing
    Return Nothing
  End Function

  Public Shared Function GetAngle(ByVal value As Double, ByVal maximum As Double, ByVal minimum As Double) As Double
    ' The value is offset by minimum. For example, value 50 with range 0..100 gives 180.
    Dim angle As Double = ((value - minimum) / (maximum - minimum)) * 360

    If angle = 360 Then
      angle = 359.999
    End If

    Return angle
  End Function

  ''' <summary>
  ''' Measures clockwise from twelve o'clock around (radius, radius). Points left of centre mirror
  ''' to 2π minus the angle, so (0, radius) gives 3π/2. A pos at the centre itself gives NaN, which
  ''' is returned as 0.
  ''' </summary>
  Public Shared Function GetAngleR(ByVal pos As Point, ByVal radius As Double) As Double
    Dim center As New Point(radius, radius)
    Dim deltaX As Double = center.X - pos.X
    Dim deltaY As Double = center.Y - pos.Y
    Dim distance As Double = Math.Sqrt((deltaX * deltaX) + (deltaY * deltaY))
    Dim angle As Double = Math.Acos((center.Y - pos.Y) / distance)

    If pos.X < radius Then
      angle = (2 * Math.PI) - angle
    End If
    angle = RoundAngle(angle)
    If Double.IsNaN(angle) Then
      Return 0
    End If
    Return angle
  End Function

  Public Shared Function RoundAngle(ByVal Value As Double) As Double
    Value *= (180 / Math.PI)
    Value = (Math.Round((Value / 5), MidpointRounding.AwayFromZero) * 5)
    Return (Value / (180 / Math.PI))
  End Function
End Class
End Namespace
