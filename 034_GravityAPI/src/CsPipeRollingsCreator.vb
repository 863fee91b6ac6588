' Computes the geometry of a rolling offset that joins one Revit pipe (PipeFrom) to a second pipe
' (PipeTo): where the angled leg starts and ends, how far it reaches across and along, and whether
' the pair passes the checks enabled in MustControl. The constructor reads the diameters and
' levels. The caller then sets Picked_1, Picked_2, TypePlacement and MustControl and calls
' CalculeGeometric, which reads the pipe curves, orients PipeFrom, chooses the reference points p0
' to p3 and the vector V, and runs the checks. Only after that does the caller call CalculRolling
' with the angles in degrees. CalculRolling does nothing unless the checks passed; otherwise it
' picks one of two CalculeRolling overloads, and both write q0 and q1 and put any exception text
' in Message. Option Compare Text makes string equality here, including the final test of the
' checks, case-insensitive.
Option Compare Text
Imports System.Math
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Gravity.API.Common
Imports Category = Gravity.API.Common.CsRollingEnumerators.TypeRolling
Imports RollingPosition = Gravity.API.Common.CsRollingEnumerators.RollingPosition
''' <summary>
''' Inside this class, Category is the import alias for CsRollingEnumerators.TypeRolling, not the
''' Revit Category class. CalculeGeometric and CalculRolling overwrite the state held in the fields
''' on every call.
''' </summary>
Public Class CsPipeRollingsCreator
    Private Const _eps As Double = 0.0001
    Const _BipDiameter As BuiltInParameter = BuiltInParameter.RBS_PIPE_DIAMETER_PARAM
    ''' <summary>
    ''' Filled by IsEqualMepSystem from the system of PipeFrom; left untouched when PipeFrom has no
    ''' system.
    ''' </summary>
    Private m_MepSystemTypeId As ElementId
    Private m_MepSystemName As String

    Dim m_PipeFrom As Pipe
    Dim m_PipeTo As Pipe
    Dim m_LevelPipeFrom As Level
    Dim m_LevelPipeTo As Level
    ''' <summary>
    ''' These are in Revit internal length units, as AsDouble returns them, and are compared only by
    ''' the Rolling2D same-diameter test.
    ''' </summary>
    Dim m_DiameterFrom As Double
    Dim m_DiameterTo As Double
    Dim m_DiameterFactor As Double = 1.5
    Private m_MustControl As CsRollingEnumerators.MustControl
    ''' <summary>
    ''' CalculeGeometric writes these flags and ConditionForContinue reads them; m_IsOffset is also
    ''' rewritten by the vector overload of CalculeRolling.
    ''' </summary>
    Dim m_IsParallel As Boolean
    Dim m_IsPerpendicular As Boolean
    Dim m_IsStraightpipes As Boolean
    Dim m_IsSameLevel As Boolean
    Dim m_IsSameDiameter As Boolean
    Dim m_IsSimilarMepSystem As Boolean
    Dim m_IsColinear As Boolean
    Dim m_IsOffset As Boolean
    ''' <summary>
    ''' Both are in degrees. CalculRolling overwrites them, and in some cases it replaces m_Angle_2
    ''' with the measured angle of the second bend.
    ''' </summary>
    Dim m_Angle_1 As Double
    Dim m_Angle_2 As Double
    Dim m_AnglePipes As Double
    ''' <summary>
    ''' m_DistanceAlong, m_LengthOfRolling and m_LengthOfSpace are written only by the vector
    ''' overload of CalculeRolling; m_DistanceAcross and m_SpaceOfRolling are written by both
    ''' overloads.
    ''' </summary>
    Dim m_DistanceAlong As Double
    Dim m_DistanceAcross As Double
    Dim m_LengthOfRolling As Double
    Dim m_LengthOfSpace As Double
    Dim m_SpaceOfRolling As Double

    ''' <summary>
    ''' After CalculeGeometric, p00 to p01 runs in the direction that InversePipeDirection chose,
    ''' while p10 and p11 always follow the curve of PipeTo as drawn.
    ''' </summary>
    Dim m_p00 As XYZ
    Dim m_p01 As XYZ
    ''' <summary>
    ''' m_q0 and m_q1 are the start and end of the angled leg. They are set together by
    ''' CalculeRolling and mirrored in m_StartRollingPipe and m_EndRollingPipe.
    ''' </summary>
    Dim m_q0 As XYZ
    Dim m_p10 As XYZ
    Dim m_p11 As XYZ
    Dim m_q1 As XYZ
    Private m_StartRollingPipe As XYZ
    Private m_EndRollingPipe As XYZ
    ''' <summary>
    ''' Reference points chosen from TypeRollingElement: p0 is where the rolling is measured from;
    ''' p1 and p2 are the far and near ends of PipeTo as seen from p0; p3 is p01 for Curve1D and the
    ''' origin for Rolling2D.
    ''' </summary>
    Dim m_p0 As XYZ
    Dim m_p1 As XYZ
    Dim m_p2 As XYZ
    Dim m_p3 As XYZ
    ''' <summary>
    ''' m_v runs from p0 to the end of PipeTo chosen by the placement; m_v0 and m_v1 are the pipe
    ''' directions; m_v2 is q1 - q0.
    ''' </summary>
    Dim m_v As XYZ
    Dim m_v0 As XYZ
    Dim m_v1 As XYZ
    Dim m_v2 As XYZ
    Private m_AlongPoint As XYZ
    Private m_MiddlePoint As XYZ
    ''' <summary>
    ''' Set to True when a CalculeRolling overload has to reverse a direction to point along V; it
    ''' is never set back to False.
    ''' </summary>
    Private m_Inverse As Boolean
    Private m_InversePipe As Boolean
    ''' <summary>
    ''' Raw picks written by the caller. m_PickedPoint_1 and m_PickedPoint_2 hold the same picks
    ''' projected onto the axes of PipeFrom and PipeTo.
    ''' </summary>
    Private m_Picked_1 As XYZ
    Private m_Picked_2 As XYZ
    Private m_PickedPoint_1 As XYZ
    Private m_PickedPoint_2 As XYZ
    ''' <summary>
    ''' False until CalculeGeometric runs ConditionForContinue; while it is False, CalculRolling
    ''' does nothing.
    ''' </summary>
    Dim m_AsConditionForContinue As Boolean
    ''' <summary>
    ''' Holds either the list of failed checks under the heading Attendu : or the text of an
    ''' exception caught in CalculeRolling.
    ''' </summary>
    Private m_Message As String
    Private m_TypePlacement As CsRollingEnumerators.RollingTypePlacement = CsRollingEnumerators.RollingTypePlacement.OnVertical
    Private m_TypeRollingElement As CsRollingEnumerators.RollingTypeElement
    Private m_TypeRolling As Category = Category.Default
    ''' <summary>
    ''' Connectors of PipeFrom at p00 and p01, and the connectors they are attached to. They are
    ''' looked up only after the direction of PipeFrom is settled.
    ''' </summary>
    Private m_StartPipeConnectedTo As Connector
    Private m_EndPipeConnectedTo As Connector
    Private m_StartPipeConnector As Connector
    Private m_EndPipeConnector As Connector
    ''' <summary>
    ''' Diameters and levels are read here. Geometry waits for CalculeGeometric. Every check but
    ''' Perpendicular, which no parallel pipes pass, is enabled by default. The value 1 replaces
    ''' the field initializer of 1.5.
    ''' </summary>
    Sub New(ByVal PipeFrom As Pipe, ByVal PipeTo As Pipe,
            ByVal TypeRolling As CsRollingEnumerators.TypeRolling,
            ByVal TypeElement As CsRollingEnumerators.RollingTypeElement)
        MyBase.New
        Me.PipeFrom = PipeFrom
        Me.PipeTo = PipeTo
        m_TypeRolling = TypeRolling
        m_DiameterFrom = PipeFrom.Parameter(_BipDiameter).AsDouble
        m_DiameterTo = PipeTo.Parameter(_BipDiameter).AsDouble
        ' GetLevelId falls back to the start-level parameter when the pipe reports no level. If no
        ' Level is found, the same-level test in CalculeGeometric fails with a null reference.
        m_LevelPipeFrom = PipeFrom.Document.GetElement(GetLevelId(PipeFrom))
        m_LevelPipeTo = PipeTo.Document.GetElement(GetLevelId(PipeTo))
        m_MustControl = CsRollingEnumerators.MustControl.Parallel Or
                        CsRollingEnumerators.MustControl.SameDiameter Or
                        CsRollingEnumerators.MustControl.SameLevel Or
                        CsRollingEnumerators.MustControl.SimilarMEPSystem Or
                        CsRollingEnumerators.MustControl.Straightpipes Or
                        CsRollingEnumerators.MustControl.Offset Or
                        CsRollingEnumerators.MustControl.DiameterFactor

        m_DiameterFactor = 1
        m_TypeRollingElement = TypeElement
    End Sub

    ''' <summary>
    ''' The angles are stored first, so they are kept even when the checks failed. For Default with
    ''' OnHorizontal, the vector overload uses V, v0 and v1, with Angle_1 read inside it as the
    ''' slope; every other pair calls the angle overload. The Boolean that CalculeRolling returns is
    ''' dropped, so failures show only in Message.
    ''' </summary>
    Public Sub CalculRolling(ByVal StartAngle As Double, ByVal EndAngle As Double)
        m_Angle_1 = StartAngle
        m_Angle_2 = EndAngle
        ' m_AsConditionForContinue is False on a new instance, so CalculeGeometric must run first.
        ' TypeRolling or TypePlacement values outside these cases leave every result unchanged.
        If m_AsConditionForContinue Then
            Select Case m_TypeRolling
                Case Category.Default
                    Select Case m_TypePlacement
                        Case CsRollingEnumerators.RollingTypePlacement.OnHorizontal
                            CalculeRolling(V, v0, v1)
                        Case CsRollingEnumerators.RollingTypePlacement.OnVertical
                            CalculeRolling(V, v0, m_Angle_1)
                            ' Example: q0 = (5,0,0), q1 = (8,3,0) and p1 = (18,3,0) give a leg of
                            ' (3,3,0) and a run of (10,0,0). These are 45 degrees apart, so
                            ' m_Angle_2 becomes 45.
                            m_Angle_2 = CsConvertUnitUtils.ConvertRadianToDegrees((q1 - q0).AngleTo(p1 - q1))
                    End Select

                Case Category.IsCustomer
                    Select Case m_TypePlacement
                        Case CsRollingEnumerators.RollingTypePlacement.OnHorizontal
                            CalculeRolling(V, v0, StartAngle)
                            m_Angle_2 = CsConvertUnitUtils.ConvertRadianToDegrees((q1 - q0).AngleTo(p1 - q1))
                        Case CsRollingEnumerators.RollingTypePlacement.OnVertical
                            ' Here m_Angle_2 keeps EndAngle, which GetNappeTool_q1 reads to place
                            ' q1, so it must be stored before this call.
                            CalculeRolling(V, v0, StartAngle)
                    End Select
            End Select
        End If

    End Sub


    Public ReadOnly Property TypeRollingElement As CsRollingEnumerators.RollingTypeElement
        Get
            Return m_TypeRollingElement
        End Get
    End Property

    ''' <summary>
    ''' Replacing a pipe after construction does not refresh the diameters or levels read in the
    ''' constructor; only the geometry is read again by the next CalculeGeometric.
    ''' </summary>
    Public Property PipeFrom As Pipe
        Get
            Return m_PipeFrom
        End Get
        Set(value As Pipe)
            m_PipeFrom = value
        End Set
    End Property

    Public Property PipeTo As Pipe
        Get
            Return m_PipeTo
        End Get
        Set(value As Pipe)
            m_PipeTo = value
        End Set
    End Property

    Public ReadOnly Property LevelPipeFrom As Level
        Get
            Return m_LevelPipeFrom
        End Get
    End Property
    Public ReadOnly Property LevelPipeTo As Level
        Get
            Return m_LevelPipeTo
        End Get
    End Property
    Public ReadOnly Property IsSimilarMepSystem As Boolean
        Get
            Return m_IsSimilarMepSystem
        End Get
    End Property
    Public ReadOnly Property IsSameDiameter As Boolean
        Get
            Return m_IsSameDiameter
        End Get
    End Property

    ''' <summary>
    ''' CalculeGeometric overwrites this with the result of InversePipeDirection, so a value set by
    ''' the caller lasts only until then.
    ''' </summary>
    Public Property InversePipe As Boolean
        Get
            Return m_InversePipe
        End Get
        Set
            m_InversePipe = Value
        End Set
    End Property

    Public ReadOnly Property StartPipeConnectedTo As Connector
        Get
            Return Me.m_StartPipeConnectedTo
        End Get
    End Property

    Public ReadOnly Property EndPipeConnectedTo As Connector
        Get
            Return Me.m_EndPipeConnectedTo
        End Get
    End Property

    Public ReadOnly Property StartPipeConnector As Connector
        Get
            Return m_StartPipeConnector
        End Get
    End Property

    Public ReadOnly Property EndPipeConnector As Connector
        Get
            Return m_EndPipeConnector
        End Get
    End Property

    Public ReadOnly Property IsSameLevel As Boolean
        Get
            Return m_IsSameLevel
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
    Public ReadOnly Property p0 As XYZ
        Get
            Return m_p0
        End Get
    End Property
    Public ReadOnly Property p1 As XYZ
        Get
            Return m_p1
        End Get
    End Property
    Public ReadOnly Property p2 As XYZ
        Get
            Return m_p2
        End Get
    End Property
    Public ReadOnly Property p3 As XYZ
        Get
            Return m_p3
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

    ''' <summary>
    ''' Must be set before CalculeGeometric, which uses it to orient PipeFrom and projects it onto
    ''' the axis of PipeFrom.
    ''' </summary>
    Public WriteOnly Property Picked_1 As XYZ
        Set(value As XYZ)
            Me.m_Picked_1 = value
        End Set
    End Property
    Public WriteOnly Property Picked_2 As XYZ
        Set(value As XYZ)
            Me.m_Picked_2 = value
        End Set
    End Property

    Public ReadOnly Property PickedPoint_1 As XYZ
        Get
            Return Me.m_PickedPoint_1
        End Get
    End Property

    Public ReadOnly Property PickedPoint_2 As XYZ
        Get
            Return Me.m_PickedPoint_2
        End Get
    End Property

    Public ReadOnly Property MiddlePoint As XYZ
        Get
            Return Me.m_MiddlePoint
        End Get
    End Property

    ''' <summary>
    ''' Depends on the TypePlacement in force when CalculeGeometric ran; changing TypePlacement
    ''' later does not recompute it.
    ''' </summary>
    Public ReadOnly Property V As XYZ
        Get
            Return m_v
        End Get
    End Property

    Public ReadOnly Property v0 As XYZ
        Get
            Return m_v0
        End Get
    End Property
    Public ReadOnly Property v1 As XYZ
        Get
            Return m_v1
        End Get
    End Property
    Public ReadOnly Property v2 As XYZ
        Get
            Return m_v2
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
    Public ReadOnly Property IsStraightpipes As Boolean
        Get
            Return m_IsStraightpipes
        End Get
    End Property
    Public ReadOnly Property IsColinear As Boolean
        Get
            Return m_IsColinear
        End Get
    End Property
    Public ReadOnly Property AnglePipes As Double
        Get
            Return m_AnglePipes
        End Get
    End Property

    Public Property Angle_1 As Double
        Get
            Return m_Angle_1
        End Get
        Set(value As Double)
            m_Angle_1 = value
        End Set
    End Property

    Public Property Angle_2 As Double
        Get
            Return m_Angle_2
        End Get
        Set(value As Double)
            m_Angle_2 = value
        End Set
    End Property

    Public ReadOnly Property DistanceAcross As Double
        Get
            Return Me.m_DistanceAcross
        End Get
    End Property

    Public ReadOnly Property DistanceAlong As Double
        Get
            Return m_DistanceAlong
        End Get
    End Property

    Public ReadOnly Property LengthOfSpace As Double
        Get
            Return m_LengthOfSpace
        End Get
    End Property

    ''' <summary>
    ''' Both CalculeRolling overloads overwrite any value set here with the distance from q0 to q1.
    ''' </summary>
    Public Property SpaceOfRolling As Double
        Get
            Return m_SpaceOfRolling
        End Get
        Set(value As Double)
            m_SpaceOfRolling = value
        End Set
    End Property

    ''' <summary>
    ''' CalculeGeometric sets this to True before the checks, and the vector overload of
    ''' CalculeRolling recomputes it, so either call overwrites a value set here.
    ''' </summary>
    Public Property IsOffset As Boolean
        Get
            Return m_IsOffset
        End Get
        Set
            m_IsOffset = Value
        End Set
    End Property

    ''' <summary>
    ''' CalculeGeometric reads this to choose V, and CalculRolling reads it to choose the overload,
    ''' so it should hold the same value for both calls.
    ''' </summary>
    Public Property TypePlacement As CsRollingEnumerators.RollingTypePlacement
        Get
            Return m_TypePlacement
        End Get
        Set
            m_TypePlacement = Value
        End Set
    End Property

    Public Property TypeRolling As Category
        Get
            Return m_TypeRolling
        End Get
        Set
            m_TypeRolling = Value
        End Set
    End Property

    ''' <summary>
    ''' A bit set of checks. Change it before CalculeGeometric, because ConditionForContinue runs
    ''' only there.
    ''' </summary>
    Public Property MustControl As CsRollingEnumerators.MustControl
        Get
            Return m_MustControl
        End Get
        Set
            m_MustControl = Value
        End Set
    End Property

    Public ReadOnly Property AsConditionForContinue As Boolean
        Get
            Return m_AsConditionForContinue
        End Get
    End Property

    Public ReadOnly Property MepSystemTypeId As ElementId
        Get
            Return m_MepSystemTypeId
        End Get
    End Property

    Public ReadOnly Property MepSystemName As String
        Get
            Return m_MepSystemName
        End Get
    End Property

    Public ReadOnly Property Message As String
        Get
            Return m_Message
        End Get
    End Property

    ''' <summary>
    ''' Projects the far end p11 of PipeTo onto the line of PipeFrom and compares the result with
    ''' the picked point laid along v0. Worked example: p00 = (0,0,0), v0 = (10,0,0), p11 = (4,3,0).
    ''' That gives cos 0.8, length 4 and oint (4,0,0). A pick at (6,1,0) is projected onto the axis,
    ''' so m_PickedPoint_1 = (6,0,0). oint - m_PickedPoint_1 then points against v0, and the method
    ''' returns True. Picked_1 must be set before CalculeGeometric runs.
    ''' </summary>
    Private Function InversePipeDirection() As Boolean
        ' t0 runs from the start of PipeFrom, as drawn, to the end of PipeTo; p00 and v0 have not
        ' been flipped yet when this runs.
        Dim t0 As XYZ = p11 - p00
        'verifies projetion vector v0 on vector v.t0
        Dim cos As Double = v0.DotProduct(t0) / (v0.GetLength * t0.GetLength)
        Dim angle As Double = v0.AngleTo(p11 - p00)
        ' The length of t0 cancels against the one inside cos, leaving the signed projection of t0
        ' on v0, which is negative when p11 lies behind p00. A zero-length t0 makes cos 0/0, so
        ' the result is NaN.
        Dim length As Double = t0.GetLength * cos
        Dim ui As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(length, UnitDisplayType.Mm)
        Dim oint As XYZ = p00 + length * v0.Normalize
        Dim coi As String = CsGeometrieUtils.PointToString(oint, UnitDisplayType.Mm)

        Dim distance1 As Double = (m_Picked_1 - p00).DotProduct(v0.Normalize)

        m_PickedPoint_1 = p00 + distance1 * v0.Normalize
        Dim ctoi As String = CsGeometrieUtils.PointToString(m_PickedPoint_1, UnitDisplayType.Mm)

        Return Not CsGeometrieUtils.IsSameDirection(v0, oint - m_PickedPoint_1)
    End Function

    ''' <summary>
    ''' The order matters. InversePipeDirection needs the unflipped p00 and v0, the connectors need
    ''' the final p00 and p01, GetPoint_p1 needs m_p0, V needs the points for the
    ''' TypeRollingElement, and ConditionForContinue needs every flag. The direction of PipeTo,
    ''' m_v1, is never reversed.
    ''' </summary>
    Public Sub CalculeGeometric()
        Dim fromCurve As Curve = PipeFrom.GetCurve
        Dim toCurve As Curve = PipeTo.GetCurve
        m_p00 = fromCurve.GetEndPoint(0)
        m_p01 = fromCurve.GetEndPoint(1)
        m_p10 = toCurve.GetEndPoint(0)
        m_p11 = toCurve.GetEndPoint(1)
        m_v0 = m_p01 - m_p00
        m_v1 = m_p11 - m_p10

        InversePipe = InversePipeDirection()
        ' Swapping the end points also negates v0, so v0 always points from the new p00 to p01.
        If InversePipe Then

            m_p00 = fromCurve.GetEndPoint(1)
            m_p01 = fromCurve.GetEndPoint(0)

            m_v0 = m_p01 - m_p00
        End If


        ' Measured with the possibly flipped v0, so it follows the chosen direction of PipeFrom.
        m_AnglePipes = CsGeometrieUtils.AngleVectors(v0, v1, True)

        ' The connectors are looked up at the final p00 and p01, so StartPipeConnector is the one
        ' at the chosen start, not necessarily at curve end 0.
        m_StartPipeConnector = CsConnectorUtils.GetPipeConnector(PipeFrom, p00)
        m_EndPipeConnector = CsConnectorUtils.GetPipeConnector(PipeFrom, p01)
        m_StartPipeConnectedTo = CsConnectorUtils.GetChildConnector(m_StartPipeConnector)
        m_EndPipeConnectedTo = CsConnectorUtils.GetChildConnector(m_EndPipeConnector)

        Select Case TypeRollingElement
            ' p0 is the end of PipeFrom farther from p10, and p1 is the end of PipeTo farther from
            ' p0. When both ends of PipeTo are equally far from p0, GetPoint_p1 returns p10 while
            ' the strict comparison here gives p11, so p1 and p2 still differ.
            Case CsRollingEnumerators.RollingTypeElement.Rolling2D
                m_p0 = GetPoint_p0()
                m_p1 = GetPoint_p1()
                m_p2 = If(p10.DistanceTo(m_p0) < p11.DistanceTo(m_p0), p10, p11)
                m_p3 = New XYZ(0, 0, 0)

            ' Curve1D takes p00 as it stands after orientation instead of looking for the farther
            ' end.
            Case CsRollingEnumerators.RollingTypeElement.Curve1D
                m_p0 = p00
                m_p1 = GetPoint_p1()
                m_p2 = If(p10.DistanceTo(m_p0) < p11.DistanceTo(m_p0), p10, p11)
                m_p3 = p01
        End Select

        Dim cv2 As String = CsGeometrieUtils.PointToString(m_p0, UnitDisplayType.Mm)
        Dim cv3 As String = CsGeometrieUtils.PointToString(m_p1, UnitDisplayType.Mm)
        Dim cv4 As String = CsGeometrieUtils.PointToString(m_p2, UnitDisplayType.Mm)
        Dim cv5 As String = CsGeometrieUtils.PointToString(m_p3, UnitDisplayType.Mm)


        ' Placement values other than these two leave m_v as it was, which is Nothing on a fresh
        ' instance.
        Select Case TypeRollingElement
            Case CsRollingEnumerators.RollingTypeElement.Rolling2D
                Select Case TypePlacement
                    Case CsRollingEnumerators.RollingTypePlacement.OnHorizontal
                        m_v = m_p1 - m_p0
                    Case CsRollingEnumerators.RollingTypePlacement.OnVertical
                        m_v = m_p2 - m_p0
                End Select
            Case CsRollingEnumerators.RollingTypeElement.Curve1D
                m_v = m_p2 - m_p0
        End Select

        ' Because p00 and v0 were flipped together, this gives the same foot point that
        ' InversePipeDirection computed. Example: p00 = (10,0,0), v0 = (-10,0,0) and a pick at
        ' (6,1,0) give distance1 = 4 and the point (6,0,0).
        Dim distance1 As Double = (m_Picked_1 - p00).DotProduct(v0.Normalize)
        m_PickedPoint_1 = p00 + distance1 * v0.Normalize
        Dim c2 As String = CsGeometrieUtils.PointToString(m_PickedPoint_1, UnitDisplayType.Mm)

        Dim distance2 As Double = (m_Picked_2 - p10).DotProduct(v1.Normalize)
        ' Picked_2 must be set first. It is projected onto the axis of PipeTo, like Picked_1.
        m_PickedPoint_2 = p10 + distance2 * v1.Normalize
        Dim c3 As String = CsGeometrieUtils.PointToString(m_PickedPoint_2, UnitDisplayType.Mm)

        ' Arcs and other curve types fail this test; the non-short-circuit And evaluates both type
        ' tests.
        m_IsStraightpipes = (TypeOf (fromCurve) Is Line) And (TypeOf (toCurve) Is Line)
        ' A zero cross product also accepts pipes running in opposite directions, so flipping
        ' PipeFrom does not change this result.
        m_IsParallel = v0.CrossProduct(v1).IsZeroLength
        m_IsPerpendicular = CsGeometrieUtils.IsPerpendicular(v0, v1)
        ' This compares V, not v1, with v0. Since V starts at an end of PipeFrom, the result is
        ' True when the chosen end of PipeTo lies on the line of PipeFrom.
        m_IsColinear = V.CrossProduct(v0).IsZeroLength
        m_IsSimilarMepSystem = IsEqualMepSystem()
        ' The levels are compared by id value; both pipes must resolve to a Level, or this line
        ' throws.
        m_IsSameLevel = m_LevelPipeFrom.Id.IntegerValue.Equals(m_LevelPipeTo.Id.IntegerValue)

        ' For Curve1D the flag keeps its earlier value, False on a fresh instance, which fails the
        ' SameDiameter check while that bit is set in MustControl.
        If m_TypeRollingElement = CsRollingEnumerators.RollingTypeElement.Rolling2D Then
            m_IsSameDiameter = CsGeometrieUtils.IsEqual(m_DiameterTo, m_DiameterFrom)
        End If

        ' Forced to True so the Offset check passes here. The real offset is known only after the
        ' vector overload of CalculeRolling measures DistanceAcross.
        m_IsOffset = True

        m_AsConditionForContinue = ConditionForContinue()

    End Sub


    ''' <summary>
    ''' Splits V into a part across PipeFrom and a part along PipeTo, then centres a leg of slope
    ''' Angle_1 between them. Example: p0 = (0,0,0), v = (8,3,0), v0 = v1 = (10,0,0) and Angle_1 =
    ''' 45 give v2 = (0,1,0), an across distance of 3, an along distance of 8, a rolling length of
    ''' 4.243, a space of 3 and a half remainder of 2.5. With p1 = (8,3,0), q0 = (2.5,0,0) and q1 =
    ''' (5.5,3,0).
    ''' </summary>
    Private Function CalculeRolling(ByVal v As XYZ, ByVal v0 As XYZ, ByVal v1 As XYZ) As Boolean
        Try

            ' The double cross product keeps the part of v that is perpendicular to v0, in the
            ' plane they share. When v is parallel to v0, it is the zero vector and there is no
            ' across direction.
            Dim v2 As XYZ = v0.CrossProduct(v).CrossProduct(v0)
            v2 = v2.Normalize
            Dim cV2 As String = CsGeometrieUtils.PointToString(v2, UnitDisplayType.Mm)

            m_DistanceAcross = Abs(v.DotProduct(v2))
            CsConvertUnitUtils.ConvertValueFromInternalUnits(m_DistanceAcross, UnitDisplayType.Mm)
            ' Any non-zero across distance counts as an offset; no tolerance is applied.
            m_IsOffset = m_DistanceAcross > 0
            m_DistanceAlong = Abs(v.DotProduct(v1.Normalize))
            CsConvertUnitUtils.ConvertValueFromInternalUnits(m_DistanceAlong, UnitDisplayType.Mm)

            ' An Angle_1 of 0 makes the divisions below give infinite lengths rather than raise an
            ' exception, so the Catch does not see it.
            Dim AngleInRadian As Double = CsConvertUnitUtils.ConvertDegreeToRadian(Angle_1)
            m_LengthOfRolling = m_DistanceAcross / Sin(AngleInRadian)
            CsConvertUnitUtils.ConvertValueFromInternalUnits(m_LengthOfRolling, UnitDisplayType.Mm)
            m_LengthOfSpace = m_DistanceAcross / Tan(AngleInRadian)
            CsConvertUnitUtils.ConvertValueFromInternalUnits(m_LengthOfSpace, UnitDisplayType.Mm)
            Dim lengthv = m_LengthOfSpace
            ' Half of the along distance left after the leg's run, so the leg sits midway. A run
            ' longer than DistanceAlong makes this negative and moves q0 back past p0.
            Dim lengvh = (DistanceAlong - m_LengthOfSpace) / 2
            ' v1 is turned to point from p0 toward p1, so that q0 moves forward from p0 and q1
            ' moves back from p1.
            If v1.DotProduct(v) < 0 Then
                v1 = v1.Negate
                m_Inverse = True
            End If
            m_q0 = m_p0 + lengvh * v1.Normalize
            Dim mChQ0 As String = CsGeometrieUtils.PointToString(m_q0, UnitDisplayType.Mm)
            m_StartRollingPipe = m_q0

            m_q1 = m_p1 - lengvh * v1.Normalize
            Dim cQ As String = CsGeometrieUtils.PointToString(m_q1, UnitDisplayType.Mm)
            m_EndRollingPipe = m_q1

            m_v2 = m_q1 - m_q0

            m_SpaceOfRolling = q0.DistanceTo(q1)
            CsConvertUnitUtils.ConvertValueFromInternalUnits(m_SpaceOfRolling, UnitDisplayType.Mm)
            Return True
        Catch ex As Exception
            m_Message = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Measures V against the direction of PipeFrom, then sets q0 back so that a leg of the
    ''' requested slope reaches across. Example: p0 = (0,0,0), v = (8,3,0), v0 = (10,0,0) and an
    ''' angle of 45 give an across distance of 3, a space of 8, a rolling run of 3 and a setback of
    ''' 5, so q0 = (5,0,0). The Default case then puts q1 at (8,3,0).
    ''' </summary>
    Private Function CalculeRolling(ByVal v As XYZ, ByVal v0 As XYZ, ByVal AngleRollingInDregree As Double) As Boolean


        Try

            ' Reversing v0 keeps its angle with V at 90 degrees or less, so the setback is
            ' measured toward the end of V.
            If v0.DotProduct(v) < 0 Then
                v0 = v0.Negate
                m_Inverse = True
            End If

            Dim AngleInRadian As Double = v0.AngleTo(v)
            Dim AngleInDegree As Double = CsConvertUnitUtils.ConvertRadianToDegrees(AngleInRadian)

            ' When V lies along v0, the angle is 0 and LengthOfSpace is 0/0, which is NaN rather
            ' than an exception.
            m_DistanceAcross = v.GetLength * Sin(AngleInRadian)
            CsConvertUnitUtils.ConvertValueFromInternalUnits(m_DistanceAcross, UnitDisplayType.Mm)
            Dim LengthOfSpace As Double = m_DistanceAcross / Tan(AngleInRadian)
            CsConvertUnitUtils.ConvertValueFromInternalUnits(LengthOfSpace, UnitDisplayType.Mm)
            Dim LengthOfRolling As Double = m_DistanceAcross / Tan(CsConvertUnitUtils.ConvertDegreeToRadian(AngleRollingInDregree))
            CsConvertUnitUtils.ConvertValueFromInternalUnits(LengthOfRolling, UnitDisplayType.Mm)
            Dim LengthOfSetback As Double = LengthOfSpace - LengthOfRolling
            CsConvertUnitUtils.ConvertValueFromInternalUnits(LengthOfSetback, UnitDisplayType.Mm)
            ' q0 must be set before the Select below, because GetNappeTool_q1 builds q1 from it.
            m_q0 = m_p0 + LengthOfSetback * v0.Normalize
            Dim c_EndPoint As String = CsGeometrieUtils.PointToString(m_q0, UnitDisplayType.Mm)

            m_StartRollingPipe = m_q0
            Select Case m_TypeRolling
                Case Category.Default
                    ' p0 plus the length of V along its own direction is the end of V, that is,
                    ' the end of PipeTo that V points to.
                    m_q1 = m_p0 + v.GetLength * v.Normalize
                Case Category.IsCustomer

                    Select Case TypePlacement
                        Case CsRollingEnumerators.RollingTypePlacement.OnHorizontal
                            m_q1 = m_p0 + v.GetLength * v.Normalize
                        Case CsRollingEnumerators.RollingTypePlacement.OnVertical
                            m_q1 = GetNappeTool_q1(m_Angle_2)

                    End Select
            End Select


            Dim c_SecondPoint As String = CsGeometrieUtils.PointToString(m_q1, UnitDisplayType.Mm)
            m_EndRollingPipe = m_q1

            m_v2 = m_q1 - m_q0
            m_SpaceOfRolling = q0.DistanceTo(q1)
            CsConvertUnitUtils.ConvertValueFromInternalUnits(m_SpaceOfRolling, UnitDisplayType.Mm)
            Return True
        Catch ex As Exception
            m_Message = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Starts Message with the heading and appends one line for each enabled check that failed; the
    ''' result is True only when nothing was appended. Each test (mask And flag) = flag is True only
    ''' when that bit is set. Example: with the default mask, two pipes at 90 degrees fail Parallel,
    ''' so CalculRolling then does nothing.
    ''' </summary>
    Private Function ConditionForContinue() As Boolean
        m_Message = "Attendu :"
        If (m_MustControl And CsRollingEnumerators.MustControl.Straightpipes) = CsRollingEnumerators.MustControl.Straightpipes Then
            If Not m_IsStraightpipes Then
                m_Message += vbCrLf + "Tuyaux droit !..."
            End If
        End If
        If (m_MustControl And CsRollingEnumerators.MustControl.SimilarMEPSystem) = CsRollingEnumerators.MustControl.SimilarMEPSystem Then
            If Not IsSimilarMepSystem Then
                m_Message += vbCrLf + "MepSystem Tuyaux similaires !..."
            End If
        End If
        If (m_MustControl And CsRollingEnumerators.MustControl.SameLevel) = CsRollingEnumerators.MustControl.SameLevel Then
            If Not IsSameLevel Then
                m_Message += vbCrLf + "Tuyaux sur même niveau !..."
            End If
        End If
        If (m_MustControl And CsRollingEnumerators.MustControl.SameDiameter) = CsRollingEnumerators.MustControl.SameDiameter Then
            If Not m_IsSameDiameter Then
                m_Message += vbCrLf + "Tuyaux de même diamètre !..."
            End If
        End If
        If (m_MustControl And CsRollingEnumerators.MustControl.Parallel) = CsRollingEnumerators.MustControl.Parallel Then
            If Not m_IsParallel Then
                m_Message += vbCrLf + "Tuyaux parallèles !..."
            End If
        End If
        If (m_MustControl And CsRollingEnumerators.MustControl.Perpendicular) = CsRollingEnumerators.MustControl.Perpendicular Then
            If Not m_IsPerpendicular Then
                m_Message += vbCrLf + "Tuyaux perpendiculaires !..."
            End If
        End If
        If (m_MustControl And CsRollingEnumerators.MustControl.Offset) = CsRollingEnumerators.MustControl.Offset Then
            If Not m_IsOffset Then
                m_Message += vbCrLf + "Tuyaux décalés !..."
            End If
        End If
        Return m_Message = "Attendu :"
    End Function

    ''' <summary>
    ''' Returns the end of PipeFrom farther from p10, or p00 when both are equally far within the
    ''' tolerance of IsEqual. Example: p00 = (0,0,0), p01 = (10,0,0) and p10 = (12,2,0) give 12.17
    ''' against 2.83, so p00 is returned.
    ''' </summary>
    Private Function GetPoint_p0() As XYZ
        Dim distance1 As Double = m_p00.DistanceTo(m_p10)
        Dim distance2 As Double = m_p01.DistanceTo(m_p10)
        CsConvertUnitUtils.ConvertValueFromInternalUnits(distance1, UnitDisplayType.Mm)
        CsConvertUnitUtils.ConvertValueFromInternalUnits(distance2, UnitDisplayType.Mm)

        If CsGeometrieUtils.IsEqual(distance1, distance2) Then
            Return m_p00
        Else
            Return If(distance1 > distance2, m_p00, m_p01)
        End If
    End Function

    ''' <summary>
    ''' Applies the same rule to PipeTo, measured from m_p0, which must already be set; a tie
    ''' returns p10.
    ''' </summary>
    Private Function GetPoint_p1() As XYZ

        Dim distance1 As Double = m_p10.DistanceTo(m_p0)
        Dim distance2 As Double = m_p11.DistanceTo(m_p0)
        CsConvertUnitUtils.ConvertValueFromInternalUnits(distance1, UnitDisplayType.Mm)
        CsConvertUnitUtils.ConvertValueFromInternalUnits(distance2, UnitDisplayType.Mm)

        If CsGeometrieUtils.IsEqual(distance1, distance2) Then
            Return m_p10
        Else
            Return If(distance1 > distance2, m_p10, m_p11)
        End If

    End Function
    ''' <summary>
    ''' Places q1 for IsCustomer with vertical placement. It measures the distance from q0 to the
    ''' line of PipeTo and lays the slanted length for AngleOf from q0, parallel to PipeTo. It then
    ''' rotates that point about the direction of PipeFrom through q0. The rotation by minus AngleOf
    ''' is tried first; if that point is not on the line of PipeTo, the rotation by plus AngleOf is
    ''' returned without a further check.
    ''' </summary>
    Private Function GetNappeTool_q1(ByVal AngleOf As Double) As XYZ
        Dim curve1 As Curve = PipeFrom.GetCurve

        Dim curve2 As Curve = PipeTo.GetCurve
        Dim pt As XYZ
        Dim connectorFrom As Connector = CType(PipeFrom, MEPCurve).ConnectorManager.Lookup(1)
        Dim ptpivot As String = CsGeometrieUtils.PointToString(m_p2, UnitDisplayType.Mm)
        Dim ptQ0 As String = CsGeometrieUtils.PointToString(m_q0, UnitDisplayType.Mm)
        ' Both vectors depend on m_q0. vectorTo points along PipeTo away from the end nearer q0,
        ' and vectorFrom runs from q0 to the end of PipeTo farther from it.
        Dim vectorFrom As XYZ = GetVectorPipeFrom()
        Dim vectorTo As XYZ = GetVectorPipeTo()
        Dim o As Boolean = CsGeometrieUtils.IsPerpendicular(vectorTo, m_p01 - m_p00)

        Dim a_1 As Double = vectorFrom.AngleTo(vectorTo)
        Dim a_2 As Double = vectorTo.AngleOnPlaneTo(connectorFrom.CoordinateSystem.BasisX, connectorFrom.CoordinateSystem.BasisZ)
        Dim a_3 As Double = connectorFrom.CoordinateSystem.BasisX.AngleTo(vectorTo)
        Dim d1 As Double = CsConvertUnitUtils.ConvertRadianToDegrees(a_1)
        Dim d2 As Double = CsConvertUnitUtils.ConvertRadianToDegrees(a_2)
        Dim d3 As Double = CsConvertUnitUtils.ConvertRadianToDegrees(a_3)

        Dim lengthFrom As Double = vectorFrom.GetLength
        ' The side opposite a_1 gives the distance from q0 to the line of PipeTo. Example: a
        ' vectorFrom of length 5 at 36.87 degrees gives 3.
        Dim DistanceOrthoganal As Double = lengthFrom * Sin(a_1)


        Dim DistanceAlong As Double = DistanceOrthoganal / Tan(CsConvertUnitUtils.ConvertDegreeToRadian(AngleOf))

        ' For AngleOf = 45 and a distance of 3, this is 4.243, the hypotenuse of the leg.
        Dim LengthOfRolling As Double = DistanceOrthoganal / Sin(CsConvertUnitUtils.ConvertDegreeToRadian(AngleOf))
        Dim NappeTool_q1 As XYZ = m_q0 + LengthOfRolling * vectorTo.Normalize
        Dim ptNappe As String = CsGeometrieUtils.PointToString(NappeTool_q1, UnitDisplayType.Mm)
        ' The angle is converted from AngleOf degrees to radians; the axis runs along PipeFrom as
        ' oriented by CalculeGeometric.
        pt = Transform.CreateRotationAtPoint(m_p01 - m_p00, CsConvertUnitUtils.ConvertDegreeToRadian(AngleOf) * -1, m_q0).OfPoint(NappeTool_q1)
        Dim ptReturn As String = CsGeometrieUtils.PointToString(pt, UnitDisplayType.Mm)

        If Not CsGeometrieUtils.IsParallel(vectorTo, m_p11 - pt) Then

            pt = Transform.CreateRotationAtPoint(m_p01 - m_p00, CsConvertUnitUtils.ConvertDegreeToRadian(AngleOf), m_q0).OfPoint(NappeTool_q1)
            Dim c As String = CsGeometrieUtils.PointToString(pt, UnitDisplayType.Mm)

        End If

        Return pt

    End Function

    ''' <summary>
    ''' Returns the direction of PipeTo from its end nearer q0 to its farther end; a tie gives p11 -
    ''' p10.
    ''' </summary>
    Private Function GetVectorPipeTo() As XYZ
        If m_q0.DistanceTo(m_p10) > m_q0.DistanceTo(m_p11) Then
            Return m_p10 - m_p11
        Else
            Return m_p11 - m_p10
        End If
    End Function
    ''' <summary>
    ''' Returns the vector from q0 to whichever end of PipeTo is farther from it; a tie gives p11.
    ''' </summary>
    Private Function GetVectorPipeFrom() As XYZ
        If m_q0.DistanceTo(m_p10) > m_q0.DistanceTo(m_p11) Then
            Return m_p10 - m_q0
        Else
            Return m_p11 - m_q0
        End If
    End Function
    ''' <summary>
    ''' Maps the point to the origin plus each of its coordinates times the matching basis vector,
    ''' the same affine mapping as Transform.OfPoint. Example: origin (1,0,0) with identity bases
    ''' maps (2,3,4) to (3,3,4).
    ''' </summary>
    Private Function TransformPoint(ByVal point As XYZ, ByVal transform As Transform) As XYZ
        Dim xT As Double = point.X * transform.BasisX.X +
                         point.Y * transform.BasisY.X +
                         point.Z * transform.BasisZ.X +
                         transform.Origin.X

        Dim yT As Double = point.X * transform.BasisX.Y +
                         point.Y * transform.BasisY.Y +
                         point.Z * transform.BasisZ.Y +
                         transform.Origin.Y

        Dim zT As Double = point.X * transform.BasisX.Z +
                         point.Y * transform.BasisY.Z +
                         point.Z * transform.BasisZ.Z +
                         transform.Origin.Z

        Return New XYZ(xT, yT, zT)
    End Function
    ''' <summary>
    ''' Places a point LengthTo along the global X axis from PointOfRotation, then rotates it by
    ''' RotationAngle radians about Axis through PointOfRotation, so the result stays the absolute
    ''' value of LengthTo away from PointOfRotation.
    ''' </summary>
    Private Function RotatePoint(ByVal Axis As XYZ, ByVal PointOfRotation As XYZ, ByVal LengthTo As Double, ByVal RotationAngle As Double) As XYZ
        Dim toTrans As XYZ = PointOfRotation + LengthTo * XYZ.BasisX
        Dim transf As Transform = Transform.CreateRotationAtPoint(Axis, RotationAngle, PointOfRotation)
        Return transf.OfPoint(toTrans)
    End Function

    ''' <summary>
    ''' The ElementId from the start-level parameter replaces LevelId only when LevelId has the
    ''' value -1, the invalid id.
    ''' </summary>
    Private Function GetLevelId(ByVal ePipe As Pipe) As ElementId

        '' <!> here LevelId of Pipe don't give you value of the selected Pipe, <!>
        '' you must verifier if LevelId.Value .equals(-1) ..
        Dim levelId As ElementId = ePipe.LevelId

        If ePipe.LevelId.Value = -1 Then
            levelId = ePipe.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId()
        End If

        Return levelId
    End Function

    ''' <summary>
    ''' Compares system types, not the systems themselves, so pipes in two different systems of the
    ''' same type pass. If either pipe has no system, the result is False. The type id and name of
    ''' the system of PipeFrom are cached along the way.
    ''' </summary>
    Private Function IsEqualMepSystem() As Boolean


        If Not (CType(m_PipeFrom, MEPCurve).MEPSystem Is Nothing) Then
            m_MepSystemTypeId = CType(m_PipeFrom, MEPCurve).MEPSystem.GetTypeId()
            m_MepSystemName = CType(m_PipeFrom, MEPCurve).MEPSystem.Name
        End If

        Return _
            If(Not (CType(m_PipeFrom, MEPCurve).MEPSystem Is Nothing) AndAlso Not (CType(m_PipeTo, MEPCurve).MEPSystem Is Nothing),
               CType(m_PipeTo, MEPCurve).MEPSystem.GetTypeId().IntegerValue.Equals(MepSystemTypeId.IntegerValue), False)

    End Function

    ''' <summary>
    ''' BasisZ of a connector's coordinate system is the axis the connector faces along. The three
    ''' methods below compare those axes through CsGeometrieUtils helpers and use no state of this
    ''' instance.
    ''' </summary>
    Public Function ConnectorsIsColinears(ByVal FittingConnector As Connector, ByVal PipeConnector As Connector) As Boolean

        Return CsGeometrieUtils.IsCollinear(FittingConnector.CoordinateSystem.BasisZ,
                                             PipeConnector.CoordinateSystem.BasisZ)

    End Function

    Public Function ConnectorsIsPerpendicular(ByVal FittingConnector As Connector, ByVal PipeConnector As Connector) As Boolean

        Return CsGeometrieUtils.IsPerpendicular(FittingConnector.CoordinateSystem.BasisZ,
                                                 PipeConnector.CoordinateSystem.BasisZ)

    End Function

    Public Function ConnectorsIsSameDirection(ByVal FittingConnector As Connector, ByVal PipeConnector As Connector) As Boolean

        Return CsGeometrieUtils.IsSameDirection(FittingConnector.CoordinateSystem.BasisZ,
                                                 PipeConnector.CoordinateSystem.BasisZ)

    End Function
End Class
