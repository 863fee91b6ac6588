Imports System.Windows
Imports System.Windows.Media
''' <summary>
''' Static helpers for the slider's angle math and tree lookup. The private constructor keeps the
''' class from being instantiated.
''' </summary>
Public NotInheritable Class MyHelper

    ''' <summary>
    ''' The Current param ist trhe FrameworkElement that is checked for the parent.
    ''' While parent is of the Type T the search goes on.
    ''' </summary>
    Public Shared Function FindParent(Of T As FrameworkElement)(ByVal current As FrameworkElement) As T

        ' The search starts at the parent, never at current itself. It returns the first ancestor
        ' of type T, or Nothing once the tree runs out.
        Do
            current = TryCast(VisualTreeHelper.GetParent(current), FrameworkElement)
            If TypeOf current Is T Then
                Return TryCast(current, T)
            End If
        Loop While current IsNot Nothing
        Return Nothing
    End Function

    Public Shared Function GetAngle(ByVal value As Double, ByVal maximum As Double, ByVal minimum As Double) As Double
        ' Example: value 50, maximum 100, minimum 0 gives 180 degrees.
        Dim deg As Double = (value - minimum) / (maximum - minimum) * 360
        ' A full turn is kept just below 360, so the start and end of an arc never coincide.
        If (deg = 360) Then
            deg = 359.999
        End If
        Return deg
    End Function

    ''' <summary>
    ''' The result is in radians, measured clockwise from the top of a circle of the given radius. Y
    ''' grows downward on screen. Example: (radius, 0) gives 0, and (2*radius, radius) gives Pi/2.
    ''' </summary>
    Public Shared Function GetAngleR(ByVal pos As Windows.Point, ByVal radius As Double) As Double
        Dim center As New Windows.Point(radius, radius) 'Mittelpunkt errechnen
        Dim deltaX As Double = center.X - pos.X 'Abstand in X-Richtung
        Dim deltaY As Double = center.Y - pos.Y 'Abstand in Y-Richtung
        Dim angleHelp As Double = Math.Sqrt(deltaX * deltaX + deltaY * deltaY)  'Hilfswinkel
        Dim angle As Double  'Winkel
        angle = Math.Acos((center.Y - pos.Y) / angleHelp) 'Arkudruskosinus des Hilfswinkels

        ' Acos only covers 0 to Pi, so points left of centre are mirrored into the second half
        ' turn.
        If (pos.X < radius) Then 'Wenn die X-Koordinate des Punktes links neben dem Mittelpunkt liegt,
            angle = (2 * Math.PI) - angle 'die Kreiszahl(bzw. 180°) mit 2 mal Pi minusrechnen
        End If
        angle = RoundAngle(angle) 'Runden
        ' A point on the centre gives 0/0. The NaN passes through RoundAngle and becomes 0 here.
        If Double.IsNaN(angle) Then
            Return 0
        Else
            Return angle
        End If
    End Function

    ''' <summary>
    ''' Snaps to the nearest 5 degrees and returns radians. Example: 47.5 degrees rounds away from
    ''' zero to 50.
    ''' </summary>
    Public Shared Function RoundAngle(ByVal Value As Double) As Double
        Value = Value * (180 / Math.PI)  'auf ganze Winkel runden
        Value = Math.Round(Value / 5D, MidpointRounding.AwayFromZero) * 5
        Return Value / (180 / Math.PI)

    End Function

    Private Sub New()
    End Sub

End Class
