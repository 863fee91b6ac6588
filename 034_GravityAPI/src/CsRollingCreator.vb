' Checks whether two straight, parallel, offset pipes can be joined by an angled rolling segment,
' and computes that segment's end points. The constructor reads each pipe's diameter and level.
' Calcul then runs CalculeGeometric. That step takes end points and direction vectors, applies the
' rule checks in ConditionForContinue, and computes the offset distances and rolling lengths in
' CalculeRolling. CalculeRemainingPipe then places the segment ends, and spacing checks follow.
' Callers should set Angle or DiameterFactor before Calcul, and read AsConditionForContinue and
' Message before using the point properties.
Option Compare Text

Imports Autodesk.Revit.DB
Imports Gravity.API.Common

Public Class CsRollingCreator

    ''' <summary>
    ''' Tolerance used by IsPerpend for both the vector length and the absolute dot product.
    ''' </summary>
    Private Const _eps As Double = 0.0001
    ''' <summary>
    ''' Parameter read in the constructor through AsDouble to fill m_DiameterFrom and m_DiameterTo.
    ''' </summary>
    Private Const _BipDiameter As Autodesk.Revit.DB.BuiltInParameter = CType(-1140225, Autodesk.Revit.DB.BuiltInParameter)

    Private m_TypeRolling As CsRollingEnumerators.RollingTypeElement
    Private m_SystemTypeId As ElementId

    Private m_PipeFrom As Autodesk.Revit.DB.Plumbing.Pipe
    Private m_PipeTo As Autodesk.Revit.DB.Plumbing.Pipe

    Private m_LevelPipeFrom As Autodesk.Revit.DB.ElementId
    Private m_LevelPipeTo As Autodesk.Revit.DB.ElementId
    Private m_DiameterFrom As Double
    Private m_DiameterTo As Double

    ''' <summary>
    ''' The constructor sets this to 2, so the initializer value of 5 never reaches Calcul.
    ''' </summary>
    Private m_DiameterFactor As Double = 5D
    Private m_MustControl As CsRollingEnumerators.MustControl

    Private m_IsParallel As Boolean
    Private m_IsPerpendicular As Boolean
    Private m_IsHorizontal As Boolean
    Private m_IsStraightpipes As Boolean

    Private m_IsSameLevel As Boolean
    Private m_IsSameDiameter As Boolean
    Private m_IsSimilarPipe As Boolean

    Private m_IsColinear As Boolean
    Private m_IsOffset As Boolean
    Private m_Angle As Double
    Private m_AdjustAngle As Double

    '##############################
    Private m_DistanceAlong As Double
    ''' <summary>
    ''' Results of CalculeRolling and CalculeRemainingPipe, kept in internal units; they are only
    ''' meaningful after Calcul returns with AsConditionForContinue True.
    ''' </summary>
    Private m_DistanceAcross As Double
    Private m_LengthOfRolling As Double
    Private m_LengthOfSpace As Double
    Private m_SpaceOfRolling As Double
    Private m_AnglePipes As Double
    '##############################

    Private m_p00 As XYZ
    Private m_p01 As XYZ
    Private m_q0 As XYZ

    Private m_p10 As XYZ
    Private m_p11 As XYZ
    Private m_q1 As XYZ

    ''' <summary>
    ''' Same values as m_q0 and m_q1, exposed under the rolling-segment names.
    ''' </summary>
    Private m_StartRollingPipe As XYZ
    Private m_EndRollingPipe As XYZ

    ''' <summary>
    ''' End of the From pipe and end of the To pipe that CalculeGeometric picks as the ends to join.
    ''' </summary>
    Private m_p0 As XYZ
    Private m_p1 As XYZ

    ''' <summary>
    ''' Point at distance m_LengthOfRolling from m_p01, turned by Angle in the plane of the two
    ''' pipes.
    ''' </summary>
    Private m_AlongPoint As XYZ
    Private m_MiddlePoint As XYZ

    ''' <summary>
    ''' Set when the To direction was flipped to point from p0 toward p1; only written, never reset.
    ''' </summary>
    Private m_Inverse As Boolean

    Private m_AsConditionForContinue As Boolean
    Private m_Message As String

    Public Sub New(PipeFrom As Autodesk.Revit.DB.Plumbing.Pipe, PipeTo As Autodesk.Revit.DB.Plumbing.Pipe, TypeRolling As CsRollingEnumerators.RollingTypeElement)

        m_PipeFrom = PipeFrom
        m_PipeTo = PipeTo
        m_TypeRolling = TypeRolling

        ' Diameters and levels are read once here, so later changes to the pipes are not seen by
        ' Calcul.
        m_DiameterFrom = m_PipeFrom.Parameter(_BipDiameter).AsDouble
        m_DiameterTo = m_PipeTo.Parameter(_BipDiameter).AsDouble

        m_LevelPipeFrom = GetLevelId(m_PipeFrom)
        m_LevelPipeTo = GetLevelId(m_PipeTo)

        ' Default control flags; the value is kept as given and can be replaced through
        ' MustControl.
        m_MustControl = CType(511, CsRollingEnumerators.MustControl)

        ' Rolling angle in degrees; ConditionForContinue accepts only values strictly between 0
        ' and 180.
        m_Angle = 45
        m_DiameterFactor = 2

    End Sub

    ''' <summary>
    ''' Entry point; every derived property except the diameters and levels stays unset until this
    ''' runs.
    ''' </summary>
    Public Sub Calcul()
        CalculeGeometric()
    End Sub

    Public ReadOnly Property TypeRolling As CsRollingEnumerators.RollingTypeElement
        Get
            Return m_TypeRolling
        End Get
    End Property

    Public ReadOnly Property LevelPipeFrom As Autodesk.Revit.DB.ElementId
        Get
            Return m_LevelPipeFrom
        End Get
    End Property

    Public ReadOnly Property LevelPipeTo As Autodesk.Revit.DB.ElementId
        Get
            Return m_LevelPipeTo
        End Get
    End Property

    Public ReadOnly Property p00 As XYZ
        Get
            Return m_p00
        End Get
    End Property

    Public ReadOnly Property p01 As XYZ
        Get
            Return m_p01
        End Get
    End Property

    Public ReadOnly Property p10 As XYZ
        Get
            Return m_p10
        End Get
    End Property

    Public ReadOnly Property p11 As XYZ
        Get
            Return m_p11
        End Get
    End Property

    Public ReadOnly Property StartRollingPipe As XYZ
        Get
            Return m_StartRollingPipe
        End Get
    End Property

    Public ReadOnly Property EndRollingPipe As XYZ
        Get
            Return m_EndRollingPipe
        End Get
    End Property

    Public ReadOnly Property q0 As XYZ
        Get
            Return m_q0
        End Get
    End Property

    Public ReadOnly Property q1 As XYZ
        Get
            Return m_q1
        End Get
    End Property

    Public ReadOnly Property IsParallel As Boolean
        Get
            Return m_IsParallel
        End Get
    End Property

    Public ReadOnly Property IsPerpendicular As Boolean
        Get
            Return m_IsPerpendicular
        End Get
    End Property

    Public ReadOnly Property IsHorizontal As Boolean
        Get
            Return m_IsHorizontal
        End Get
    End Property

    Public ReadOnly Property IsStraightpipes As Boolean
        Get
            Return m_IsStraightpipes
        End Get
    End Property

    Public ReadOnly Property IsSameLevel As Boolean
        Get
            Return m_IsSameLevel
        End Get
    End Property

    Public ReadOnly Property IsSimilarPipe As Boolean
        Get
            Return m_IsSimilarPipe
        End Get
    End Property

    Public ReadOnly Property IsColinear As Boolean
        Get
            Return m_IsColinear
        End Get
    End Property

    Public Property Angle As Double
        Get
            Return m_Angle
        End Get
        Set(value As Double)
            m_Angle = value
        End Set
    End Property

    Public ReadOnly Property AdjustAngle As Double
        Get
            Return m_AdjustAngle
        End Get
    End Property

    Public ReadOnly Property DistanceAlong As Double
        Get
            Return m_DistanceAlong
        End Get
    End Property

    Public ReadOnly Property DistanceAcross As Double
        Get
            Return m_DistanceAcross
        End Get
    End Property

    Public ReadOnly Property AsConditionForContinue As Boolean
        Get
            Return m_AsConditionForContinue
        End Get
    End Property

    Public ReadOnly Property Message As String
        Get
            Return m_Message
        End Get
    End Property

    Public ReadOnly Property MiddlePoint As XYZ
        Get
            Return m_MiddlePoint
        End Get
    End Property

    Public ReadOnly Property DiameterFrom As Double
        Get
            Return m_DiameterFrom
        End Get
    End Property

    Public ReadOnly Property DiameterTo As Double
        Get
            Return m_DiameterTo
        End Get
    End Property

    Public Property DiameterFactor As Double
        Get
            Return m_DiameterFactor
        End Get
        Set(value As Double)
            m_DiameterFactor = value
        End Set
    End Property

    Public ReadOnly Property IsSameDiameter As Boolean
        Get
            Return m_IsSameDiameter
        End Get
    End Property

    Public ReadOnly Property SystemTypeId As ElementId
        Get
            Return m_SystemTypeId
        End Get
    End Property

    Public ReadOnly Property LengthOfSpace As Double
        Get
            Return m_LengthOfSpace
        End Get
    End Property

    Public Property MustControl As CsRollingEnumerators.MustControl
        Get
            Return m_MustControl
        End Get
        Set(value As CsRollingEnumerators.MustControl)
            m_MustControl = value
        End Set
    End Property

    ''' <summary>
    ''' Calcul overwrites p0, p1, IsOffset and AnglePipes, so values set before it are lost.
    ''' </summary>
    Public Property p0 As XYZ
        Get
            Return m_p0
        End Get
        Set(value As XYZ)
            m_p0 = value
        End Set
    End Property

    Public Property p1 As XYZ
        Get
            Return m_p1
        End Get
        Set(value As XYZ)
            m_p1 = value
        End Set
    End Property

    Public Property IsOffset As Boolean
        Get
            Return m_IsOffset
        End Get
        Set(value As Boolean)
            m_IsOffset = value
        End Set
    End Property

    Public Property AnglePipes As Double
        Get
            Return m_AnglePipes
        End Get
        Set(value As Double)
            m_AnglePipes = value
        End Set
    End Property

    Private Sub CalculeGeometric()

        Dim lcFrom = m_PipeFrom.GetCurve
        Dim lcTo = m_PipeTo.GetCurve

        m_p00 = lcFrom.GetEndPoint(0)
        m_p01 = lcFrom.GetEndPoint(1)

        m_p10 = lcTo.GetEndPoint(0)
        m_p11 = lcTo.GetEndPoint(1)

        Dim v0 = m_p01 - m_p00
        Dim v1 = m_p11 - m_p10

        ' Picks the From end farther from the To start, then the To end farther from that point.
        ' For example, From (0,0,0)-(10,0,0) and To (12,3,0)-(20,3,0) give p0=(0,0,0) and
        ' p1=(20,3,0).
        m_p0 = If(m_p00.DistanceTo(m_p10) > m_p01.DistanceTo(m_p10), m_p00, m_p01)
        m_p1 = If(m_p10.DistanceTo(m_p0) > m_p11.DistanceTo(m_p0), m_p10, m_p11)
        m_MiddlePoint = 0.5 * (m_p0 + m_p1)

        m_AnglePipes = CsGeometrieUtils.AngleVectors(v0, v1, True)

        Dim v = m_p1 - m_p0

        m_IsStraightpipes = TypeOf lcFrom Is Line And TypeOf lcTo Is Line
        ' Parallel means the cross product of the two directions is a zero-length vector, in
        ' either orientation.
        m_IsParallel = v0.CrossProduct(v1).IsZeroLength
        m_IsPerpendicular = IsPerpend(v0, v1)
        ' Colinear holds when the link p0→p1 lies along the From direction, so there is no
        ' sideways offset.
        m_IsColinear = v.CrossProduct(v0).IsZeroLength

        m_SystemTypeId = CType(m_PipeFrom, Autodesk.Revit.DB.MEPCurve).MEPSystem.GetTypeId
        ' Same-system test compares the type ids of the MEP systems of the two pipes.
        m_IsSimilarPipe = (CType(m_PipeTo, Autodesk.Revit.DB.MEPCurve).MEPSystem.GetTypeId.Value.Equals(SystemTypeId.Value))
        m_IsSameLevel = LevelPipeFrom.Value.Equals(m_LevelPipeTo.Value)

        'Meme diameter
        If TypeRolling = CsRollingEnumerators.RollingTypeElement.Pipe Then
            ' For other rolling types m_IsSameDiameter keeps its default False.
            m_IsSameDiameter = CsGeometrieUtils.IsEqual(m_DiameterTo, m_DiameterFrom)
        End If

        ' This is preset from the colinear test so the offset check in ConditionForContinue is
        ' meaningful. CalculeRolling then stores the real value.
        m_IsOffset = Not m_IsColinear

        ' Stops at the first failed rule, so Message names only one cause.
        m_AsConditionForContinue = ConditionForContinue()

        ' CalculeRolling returns False after catching an exception. In that case the exception
        ' text is left in m_Message.
        If m_AsConditionForContinue Then m_AsConditionForContinue = CalculeRolling(v, v0, v1)
        If m_AsConditionForContinue Then CalculeRemainingPipe(v1, v, m_p0, m_p1)

        If m_AsConditionForContinue Then
            ' Distance from the To pipe's end p11 to the elbow point; the check fails when it is
            ' within DiameterFactor times the To diameter, e.g. 2 × 0.33 ft = 0.66 ft.
            Dim vv = m_AlongPoint - m_p11

            If (v1 + vv).GetLength <= (v1.GetLength + vv.GetLength) AndAlso vv.GetLength <= m_DiameterFactor * m_DiameterTo Then
                m_Message = "Pas assez d'espace pour dégauchir : Position du coude va au-delà de l'extremité du 2ème Tuyau !..."
                m_AsConditionForContinue = False
            End If
        End If

        If m_AsConditionForContinue Then

            ' Each segment end needs DiameterFactor diameters of clearance; with two 0.1 ft pipes
            ' and factor 2, SpaceOfRolling must be at least 0.4 ft.
            If (m_DiameterFrom * m_DiameterFactor) + (m_DiameterTo * m_DiameterFactor) > m_SpaceOfRolling Then
                m_Message = "Pas assez d'espace pour dégauchir : Espace du dégauchi !..."
                m_AsConditionForContinue = False
            End If

        End If

        ' This runs only when the earlier checks passed, so it keeps any earlier message.
        If m_AsConditionForContinue AndAlso m_LengthOfSpace >= m_DistanceAlong Then
            m_Message = "Pas assez d'espace pour dégauchir : Longueur entre les extrémités des 2 tuyaux !..."
            m_AsConditionForContinue = False
        End If

    End Sub

    ''' <summary>
    ''' Splits the link vector v into a part across the pipes and a part along them, then derives
    ''' the rolling lengths from Angle. Any exception is caught and its text kept in m_Message.
    ''' </summary>
    Private Function CalculeRolling(v As XYZ, v0 As XYZ, v1 As XYZ) As Boolean

        Try

            ' n0 is normal to the plane holding the From pipe and the link. It is nonzero here
            ' because colinear pipes were rejected earlier. q = n0 × v0 is the in-plane unit
            ' direction perpendicular to the From pipe.
            Dim n0 = v0.CrossProduct(v)
            Dim q = n0.CrossProduct(v0)
            q = q.Normalize

            Dim sq As String = CsGeometrieUtils.PointToString(q, UnitDisplayType.Metric)

            '######################
            'Distance perpendiculaire entre les tuyaux

            m_DistanceAcross = Math.Abs(v.DotProduct(q))
            Dim vv = CsConvertUnitUtils.ConvertValueFromInternalUnits(m_DistanceAcross, UnitDisplayType.Metric)

            m_IsOffset = m_DistanceAcross > 0

            'Distance parallèle entre les tuyaux
            m_DistanceAlong = Math.Abs(v.DotProduct(v1.Normalize))
            vv = CsConvertUnitUtils.ConvertValueFromInternalUnits(m_DistanceAlong, UnitDisplayType.Metric)

            '######################

            Dim a = CsConvertUnitUtils.ConvertDegreeToRadian(Angle)

            ' Hypotenuse and base of the rolling triangle. With DistanceAcross 2 ft and Angle 45°,
            ' LengthOfRolling is 2.83 ft and LengthOfSpace is 2 ft; at 30° they become 4 ft and
            ' 3.46 ft.
            m_LengthOfRolling = m_DistanceAcross / Math.Sin(a)
            vv = CsConvertUnitUtils.ConvertValueFromInternalUnits(m_LengthOfRolling, UnitDisplayType.Metric)

            m_LengthOfSpace = m_DistanceAcross / Math.Tan(a)
            vv = CsConvertUnitUtils.ConvertValueFromInternalUnits(LengthOfSpace, UnitDisplayType.Metric)

            '######################

            Dim dxy = m_DistanceAcross / Math.Tan(a)
            vv = CsConvertUnitUtils.ConvertValueFromInternalUnits(dxy, UnitDisplayType.Metric)

            Dim s2 As String = CsGeometrieUtils.PointToString(m_p01 + (dxy * v0.Normalize), UnitDisplayType.Metric)

            ' The rotation keeps the distance to m_p01, so the elbow sits exactly
            ' m_LengthOfRolling from the From end.
            m_AlongPoint = RotatePoint(n0, m_p01, m_LengthOfRolling, a)

            Dim s As String = CsGeometrieUtils.PointToString(m_AlongPoint, UnitDisplayType.Metric)

        Catch ex As Exception

            m_Message = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Centres the rolling segment along the run: each straight leg gets half of what remains after
    ''' LengthOfSpace. With DistanceAlong 10 and LengthOfSpace 2, l = 4, so q0 = p0 + 4·dir and q1 =
    ''' p1 − 4·dir.
    ''' </summary>
    Private Sub CalculeRemainingPipe(v1 As XYZ, v As XYZ, p0 As XYZ, p1 As XYZ)

        Dim dxy As Double = m_LengthOfSpace
        Dim l As Double = (m_DistanceAlong - m_LengthOfSpace) / 2

        ' Flipping v1 makes it point from p0 toward p1, so q0 moves forward from p0 and q1 moves
        ' back from p1.
        If (v1.DotProduct(v) < 0) Then
            v1 = v1.Negate
            m_Inverse = True
        End If

        v1 = v1.Normalize

        m_q0 = (p0 + l * v1)
        m_StartRollingPipe = m_q0

        m_q1 = (p1 - l * v1)
        m_EndRollingPipe = m_q1

        ' Real gap between the two segment ends, used by the clearance check in CalculeGeometric.
        m_SpaceOfRolling = q0.DistanceTo(q1)

    End Sub

    Private Function IsPerpend(v As XYZ, w As XYZ) As Boolean
        Dim result As Boolean
        ' True when v is longer than _eps and the absolute dot product is under _eps.
        result = _eps < v.GetLength AndAlso _eps < v.GetLength AndAlso _eps > Math.Abs(v.DotProduct(w))

        Return result
    End Function

    Private Function GetLevelId(ePipe As Autodesk.Revit.DB.Plumbing.Pipe) As ElementId

        Dim myLevelId As ElementId = ePipe.LevelId

        ' A LevelId value of -1 means the pipe has no direct level, so the start-level parameter
        ' is used instead.
        If (ePipe.LevelId.Value = -1) Then
            myLevelId = ePipe.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId()
        End If

        Return myLevelId

    End Function

    Private Function ConditionForContinue() As Boolean

        m_Message = String.Empty

        ' Select Case True runs only the first matching case, so the order sets which message
        ' wins. The angle range keeps Math.Sin(a) in CalculeRolling nonzero.
        Select Case True
            Case Not m_IsStraightpipes : m_Message = "Attendu Tuyaux droit !..."
            Case Not IsSimilarPipe : m_Message = "Attendu Tuyaux similaires !..."
            Case Not IsSameLevel : m_Message = "Attendu Tuyaux sur même niveau !..."
            Case Not m_IsSameDiameter : m_Message = "Attendu Tuyaux de même diamètre !..."
            Case Not m_IsParallel : m_Message = "Attendu Tuyaux parallèles !..."
            Case Not m_IsOffset : m_Message = "Attendu Tuyaux décalés !..."
            Case Not (m_Angle > 0 And m_Angle < 180) : m_Message = "Attendu Angle plus grand que 0° et plus petit que 180° !..."
        End Select

        ' Success is signalled by the message staying empty.
        Return m_Message = String.Empty

    End Function

    ''' <summary>
    ''' Applies a Transform by hand as x·BasisX + y·BasisY + z·BasisZ + Origin, the same mapping
    ''' that Transform.OfPoint gives.
    ''' </summary>
    Private Function TransformPoint(point As XYZ, trf As Transform) As XYZ

        ' Multiplier la matrice de transformation par le point
        Dim x As Double = point.X
        Dim y As Double = point.Y
        Dim z As Double = point.Z

        ' Matrice de transformation
        Dim basisX As XYZ = trf.Basis(0)
        Dim basisY As XYZ = trf.Basis(1)
        Dim basisZ As XYZ = trf.Basis(2)
        Dim translation As XYZ = trf.Origin

        '' Appliquer la transformation
        Dim xNew As Double = x * basisX.X + y * basisY.X + z * basisZ.X + translation.X
        Dim yNew As Double = x * basisX.Y + y * basisY.Y + z * basisZ.Y + translation.Y
        Dim zNew As Double = x * basisX.Z + y * basisY.Z + z * basisZ.Z + translation.Z

        '' Créer et retourner le nouveau point
        Return New XYZ(xNew, yNew, zNew)

    End Function

    ''' <summary>
    ''' Places a point LengthTo along the From direction from the pivot, then rotates it about Axis
    ''' through the pivot. Called with n0 and Angle in radians, this turns the point off the From
    ''' line toward the To pipe.
    ''' </summary>
    Private Function RotatePoint(Axis As XYZ, PointOfRotation As XYZ, LengthTo As Double, RotationAngle As Double) As XYZ
        ' The point before rotation is offset along the From pipe direction from the pivot.
        Dim p As XYZ = PointOfRotation + LengthTo * (m_p01 - m_p00).Normalize

        ' Créer une transformation de rotation autour de l'axe avec un angle en radians
        Dim rotation As Transform = Transform.CreateRotationAtPoint(Axis, RotationAngle, PointOfRotation)

        ' Appliquer la transformation au point p
        Return rotation.OfPoint(p)

    End Function

End Class
