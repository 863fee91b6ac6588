' Lets the user pick one pipe in the Revit view and keeps the pipe's geometry, connectors,
' diameter and levels for later code. The caller constructs it with a UIDocument and prompt, calls
' SelectPipe and reads IsCanceled before using any other property. A successful pick stores the
' pick point, the connector nearest to it and the two curve endpoints. It also stores the family
' instance and child connector reached from each end's connector. It then computes the pick's
' projection on the pipe axis, reads the diameter parameter and resolves levels through
' CsConnectorUtils, CsGeometrieUtils and CsConvertUnitUtils.
Option Compare Text
Imports System.Collections.Generic
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Electrical
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Public Class CsSelectionPipeUtils

    Private m_uidoc As UIDocument
    Private m_SelectionMessage As String
    ''' <summary>
    ''' Built-in parameter read by SelectPipe as the pipe diameter, identified by its numeric value.
    ''' AsDouble returns it in Revit internal units, hence the feet value kept in
    ''' PipeDiameterInFeet.
    ''' </summary>
    Const _BipDiameter As BuiltInParameter = CType(-1140225, BuiltInParameter)


    ''' <summary>
    ''' Only keeps the document and prompt; the selection itself happens in SelectPipe, which
    ''' supplies a default prompt if this one is empty or Nothing.
    ''' </summary>
    Public Sub New(uidoc As UIDocument, SelectionMessage As String)
        m_uidoc = uidoc
        m_SelectionMessage = SelectionMessage
    End Sub

    Public ReadOnly Property Pipe As Pipe
        Get
            Return m_Pipe
        End Get
    End Property


    Public ReadOnly Property PipeElement As Element
        Get
            Return m_PipeElement
        End Get
    End Property


    Public ReadOnly Property PickedPoint As XYZ
        Get
            Return m_PickedPoint
        End Get
    End Property

    Public ReadOnly Property MedianLinePoint As XYZ
        Get
            Return m_MedianLinePoint
        End Get
    End Property


    Public ReadOnly Property LevelPipe As Level
        Get
            Return m_LevelPipe
        End Get
    End Property

    Public ReadOnly Property LevelOffset As Double
        Get
            Return m_LevelOffset
        End Get
    End Property


    Public ReadOnly Property LevelReference As Level
        Get
            Return m_LevelReference
        End Get
    End Property

    Public ReadOnly Property NearConnector As Connector
        Get
            Return m_NearConnector
        End Get
    End Property


    Public ReadOnly Property NearConnectorPosition As XYZ
        Get
            Return m_NearConnectorPosition
        End Get
    End Property


    Public ReadOnly Property IsCanceled As Boolean
        Get
            Return m_IsCanceled
        End Get
    End Property

    ''' <summary>
    ''' Settable between calls, but SelectPipe replaces an empty prompt with its default, so the
    ''' property no longer reads empty after the first call.
    ''' </summary>
    Public Property SelectionMessage As String
        Get
            Return m_SelectionMessage
        End Get
        Set(value As String)
            m_SelectionMessage = value
        End Set
    End Property

    Public ReadOnly Property PipeDiameterInFeet As Double
        Get
            Return m_PipeDiameterInFeet
        End Get
    End Property

    ''' <summary>
    ''' Converted from PipeDiameterInFeet each time it is read, never cached; 0.25 ft reads as 76.2
    ''' mm, and 0 converts to 0 before any pick.
    ''' </summary>
    Public ReadOnly Property PipeDiameterInmm As Double
        Get
            Return CsConvertUnitUtils.ConvertValueFromInternalUnits(PipeDiameterInFeet, UnitDisplayType.Millimeters)
        End Get
    End Property

    Public ReadOnly Property Curve As Curve
        Get
            Return m_Curve
        End Get
    End Property

    Public ReadOnly Property Start As XYZ
        Get
            Return m_Start
        End Get
    End Property

    Public ReadOnly Property [End] As XYZ
        Get
            Return m_End
        End Get
    End Property


    Public ReadOnly Property Connectors As IEnumerable(Of Connector)
        Get
            Return m_Connectors
        End Get
    End Property

    Public ReadOnly Property FisStart As FamilyInstance
        Get
            Return m_FisStart
        End Get
    End Property

    Public ReadOnly Property FisEnd As FamilyInstance
        Get
            Return m_FisEnd
        End Get
    End Property


    Public ReadOnly Property ChildConnectorStart As Connector
        Get
            Return m_ChildConnectorStart
        End Get
    End Property

    Public ReadOnly Property ChildConnectorEnd As Connector
        Get
            Return m_ChildConnectorEnd
        End Get
    End Property


    ''' <summary>
    ''' Prompts once and returns the picked pipe, or Nothing when the user presses Esc, no reference
    ''' comes back or the category differs. IsCanceled is cleared at entry and set on those
    ''' outcomes. Other fields keep values from any earlier successful call, so trust them only when
    ''' IsCanceled is False.
    ''' </summary>
    Public Function SelectPipe() As Pipe
        Dim eDoc As Document = m_uidoc.Document
        Dim ePickobj As Reference = Nothing

        ' VB string equality treats Nothing as equal to String.Empty, so a missing prompt also
        ' gets the default text.
        If m_SelectionMessage = String.Empty Then
            m_SelectionMessage = "Sélectionnez le tuyau..."
        End If
        m_IsCanceled = False

        Try
            ' Waits for the user to pick an element that PipeSelectionFilter allows. Esc raises
            ' OperationCanceledException, caught below; other exceptions propagate to the caller.
            ePickobj = m_uidoc.Selection.PickObject(ObjectType.Element, New PipeSelectionFilter(), m_SelectionMessage)
            If Not ePickobj Is Nothing Then
                m_PickedPoint = ePickobj.GlobalPoint
                Dim eString2 As String = m_PickedPoint.PointToString(UnitDisplayType.Millimeters)
                m_PipeElement = eDoc.GetElement(ePickobj.ElementId)
                ' The element is kept only when its category id equals this fixed value; otherwise
                ' the call ends as if canceled.
                If m_PipeElement.Category.Id.Value = -2008044 Then
                    ' Implicit narrowing conversion to Pipe; an element of another class would
                    ' raise InvalidCastException here.
                    m_Pipe = PipeElement
                    ' The nearest connector is found from the pipe's connectors and the raw pick
                    ' point, before the pick is projected onto the axis.
                    m_NearConnector = CsConnectorUtils.GetNearConnector(
                            CsConnectorUtils.GetPipeConnectors(Pipe), m_PickedPoint)
                    m_NearConnectorPosition = m_NearConnector.Origin

                    m_Curve = m_Pipe.GetCurve()
                    ' Endpoint 0 is the start and 1 the end of the pipe curve; connector origins
                    ' are matched against them below.
                    m_Start = m_Curve.GetEndPoint(0)
                    m_End = m_Curve.GetEndPoint(1)
                    ' On recherche les connecteurs connectés sur le début et la fin pour les influencer
                    m_Connectors = CsConnectorUtils.GetConnectors(m_Pipe, Nothing)

                    ' Each connector at the start point sets the start family instance and child
                    ' connector, and each one at the end point sets the end pair. With several
                    ' matches the last assignment stays; with none the earlier value stays.
                    For Each connect In m_Connectors
                        If CsGeometrieUtils.IsEqual(connect.CoordinateSystem.Origin, m_Start) Then
                            m_FisStart = CsConnectorUtils.IsConnectedToFamilyInstance(connect)
                            m_ChildConnectorStart = CsConnectorUtils.GetChildConnector(connect)
                        End If

                        If CsGeometrieUtils.IsEqual(connect.CoordinateSystem.Origin, m_End) Then
                            m_FisEnd = CsConnectorUtils.IsConnectedToFamilyInstance(connect)
                            m_ChildConnectorEnd = CsConnectorUtils.GetChildConnector(connect)

                        End If
                    Next

                Else
                    m_IsCanceled = True
                End If
            Else
                m_IsCanceled = True
            End If

        Catch eOperationCanceledException As Autodesk.Revit.Exceptions.OperationCanceledException
            m_IsCanceled = True
        End Try

        ' The axis point, diameter and levels all need the resolved pipe and pick reference, so
        ' they run only after a successful pick. They run outside the Try, so their errors are not
        ' reported as a cancel.
        If Not IsCanceled Then
            m_MedianLinePoint = GetPipeMedianLinePoint(ePickobj, Pipe)
            ' INIT PIPE DIAMETER
            m_PipeDiameterInFeet = Pipe.get_Parameter(_BipDiameter).AsDouble()
            GetLevels()

        End If

        If IsCanceled Then Return Nothing
        CsConnectorUtils.IsConnectedToFamilyInstance(m_NearConnector)

        Return Pipe
    End Function


    ''' <summary>
    ''' Places a point on the pipe axis by projecting the pick onto the axis from the start point. For
    ''' example, start (0,0,0), end (0,8,0) and pick (6,8,0) give distance 8 and the result
    ''' (0,8,0).
    ''' </summary>
    Private Function GetPipeMedianLinePoint(Picked As Reference, ePipe As Pipe) As XYZ

        Dim ePickedPoint As XYZ = Picked.GlobalPoint
        Dim eString As String = ePickedPoint.PointToString(UnitDisplayType.Centimeters)


        Dim eCurve As Curve = Pipe.GetCurve()
        Dim eStartPoint As XYZ = eCurve.GetEndPoint(0)
        Dim eEndPoint As XYZ = eCurve.GetEndPoint(1)


        Dim eString0 As String = eStartPoint.PointToString(UnitDisplayType.Centimeters)
        Dim eString1 As String = eEndPoint.PointToString(UnitDisplayType.Centimeters)

        Dim eOrigin As XYZ = eStartPoint
        Dim eVector As XYZ = ePickedPoint

        ' Vector along the pipe from start to end, against which the pick offset is measured.
        Dim eRefence As XYZ = eEndPoint - eStartPoint
        Dim eSelection = eVector - eOrigin

        Dim b As Boolean = CsGeometrieUtils.IsParallel(eRefence, eSelection)

        ' The signed distance along the axis comes from the dot product with the unit axis and is
        ' not limited to the pipe length. On a (0,0,0)-(0,8,0) pipe, a pick at (1,-2,0) gives
        ' distance -2 and the point (0,-2,0), before the start.
        Dim eDistance = eSelection.DotProduct(eRefence.Normalize())
        Dim eFinalPoint As XYZ = eStartPoint + eDistance * eRefence.Normalize()

        Dim eString2 As String = eFinalPoint.PointToString(UnitDisplayType.Centimeters)

        Return eFinalPoint
    End Function


    ''' <summary>
    ''' Gets the level id from CsGeometrieUtils and resolves it. TryCast yields Nothing for a
    ''' non-Level element, but Elevation is read immediately, so the id must name a Level. Offset
    ''' and reference level are read directly from the pipe, and the centimetre values stay local.
    ''' </summary>
    Private Sub GetLevels()
        Dim eLevelId = CsGeometrieUtils.GetPipeLevelId(m_Pipe)
        m_LevelPipe = TryCast(m_Pipe.Document.GetElement(eLevelId), Level)
        Dim eLevelElevation = CsConvertUnitUtils.ConvertValueFromInternalUnits(m_LevelPipe.Elevation, UnitDisplayType.Centimeters)
        m_LevelOffset = m_Pipe.LevelOffset
        Dim eLevelOffset = CsConvertUnitUtils.ConvertValueFromInternalUnits(m_Pipe.LevelOffset, UnitDisplayType.Centimeters)
        m_LevelReference = m_Pipe.ReferenceLevel
    End Sub


#Region "Champs"


    ''' <summary>
    ''' Storage behind the public read-only properties, assigned only during SelectPipe and the
    ''' helpers it calls.
    ''' </summary>
    Private m_Pipe As Pipe
    Private m_PipeElement As Element
    Private m_PipeDiameterInFeet As Double
    Private m_PipeDiameterInmm As Double
    Private m_Curve As Curve
    Private m_Start As XYZ
    Private m_End As XYZ
    Private m_PickedPoint As XYZ
    Private m_MedianLinePoint As XYZ
    Private m_LevelPipe As Level
    Private m_LevelOffset As Double
    Private m_LevelReference As Level
    Private m_NearConnector As Connector
    Private m_NearConnectorPosition As XYZ
    Private m_Connectors As IEnumerable(Of Connector)
    Private m_ChildConnectorStart As Connector
    Private m_ChildConnectorEnd As Connector
    Private m_FisStart As FamilyInstance
    Private m_FisEnd As FamilyInstance
    ''' <summary>
    ''' True after Esc, a null reference or a wrong category; the other fields describe a pipe only
    ''' when this is False.
    ''' </summary>
    Private m_IsCanceled As Boolean
#End Region


End Class
