Imports System.Windows
Imports System.Windows.Media

''' <summary>
  ''' Classe d'aide pour : Essentiellement pour la manipulation des valeurs du Slider d'ouverture de la porte
  ''' </summary>
Public NotInheritable Class MyHelper

#Region "Constructor"

  ''' <summary>
  ''' Only shared members; the private constructor keeps the class from being instantiated.
  ''' </summary>
  Private Sub New()
  End Sub

#End Region

#Region "Methods"

  Public Shared Function FindParent(Of T As FrameworkElement)(ByVal current As FrameworkElement) As T
    ''' <summary>
    ''' Localise un element parent
    ''' </summary>
    Do
      ' The walk starts at the parent, so current itself is never returned. An ancestor that is
      ' not a FrameworkElement ends the search with Nothing.
      current = TryCast(VisualTreeHelper.GetParent(current), FrameworkElement)

      If TypeOf current Is T Then
        Return DirectCast(current, T)
      End If
    Loop While current IsNot Nothing

    Return Nothing
  End Function

  Public Shared Function GetAngle(value As Double, maximum As Double, minimum As Double) As Double
    ''' <summary>
    ''' Converts the minimum and maximum values in the appropriate angles
    ''' </summary>
    Dim _Angle = ((value - minimum) / (maximum - minimum)) * 360
    ' A value equal to the full range gives 359.999 rather than 360. Example: value 50, maximum
    ' 100, minimum 0 gives 180.
    If _Angle = 360 Then _Angle = 359.999
    Return _Angle
  End Function

  Shared Function GetAngleR(pos As Point, radius As Double) As Double
    Dim origin = New Point(radius, radius)
    Dim dist_x = origin.X - pos.X
    Dim dist_y = origin.Y - pos.Y
    Dim dist = Math.Sqrt(dist_x * dist_x + dist_y * dist_y)

    ' Measured from straight up, since screen Y grows downward. Acos only covers 0 to π, so points
    ' left of centre are mirrored to give 0 to 2π clockwise.
    Dim angle = (Math.Acos((origin.Y - pos.Y) / dist))
    If (pos.X < radius) Then
      angle = 2 * Math.PI - angle
    End If

    angle = MyHelper.RoundAngle(angle)

    ' A point exactly at the centre gives 0/0, which is NaN, so 0 is returned.
    If Double.IsNaN(angle) Then
      Return 0
    Else
      Return angle
    End If
  End Function

  Public Shared Function RoundAngle(Value As Double) As Double
    ''' <summary>
    ''' Convertion de la valeur en angle de 5 degre
    ''' </summary>
    Value *= 180 / Math.PI
    ' Example: 0.8 rad is about 45.84°, which snaps to 45° (0.785 rad). 47.5° rounds away from
    ' zero to 50°.
    Value = Math.Round(Value / 5, MidpointRounding.AwayFromZero) * 5
    Return Value / (180 / Math.PI)
  End Function

#End Region

End Class
