' Lets the user pick one duct in the Revit view and caches what later code needs about it. A
' caller builds the object with a UIDocument and a prompt, calls SelectDuct, then checks
' IsCanceled before reading the read-only properties, which only that call fills. SelectDuct
' records the pick point and the nearest connector. It also records the curve endpoints and, for
' each end, the family instance and child connector found through the duct's connectors. After a
' successful pick it projects the pick onto the duct axis, reads the diameter and resolves the
' levels, relying on CsConnectorUtils and CsGeometrieUtils for lookups.
Option Compare Text
Imports System.Collections.Generic
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Electrical
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Public Class CsSelectionDuctUtils

    Private m_uidoc As UIDocument
    Private m_SelectionMessage As String

    ''' <summary>
    ''' Built-in parameter that SelectDuct reads as the duct diameter, given by its numeric value.
    ''' It is read with AsDouble in Revit internal units, so DuctDiameterInFeet holds feet.
    ''' </summary>
    Const _BipDiameter As BuiltInParameter = CType(-1114103, BuiltInParameter)


    ''' <summary>
    ''' Stores the document and prompt only; nothing is picked until SelectDuct runs, and an empty
    ''' or Nothing prompt is replaced there by a default.
    ''' </summary>
    Public Sub New(uidoc As UIDocument, SelectionMessage As String)
        m_uidoc = uidoc
        m_SelectionMessage = SelectionMessage
    End Sub

    Public ReadOnly Property Duct As Duct
        Get
            Return m_Duct
        End Get
    End Property


    Public ReadOnly Property DuctElement As Element
        Get
            Return m_DuctElement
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


    Public ReadOnly Property LevelDuct As Level
        Get
            Return m_LevelDuct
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
    ''' Can be changed between calls. SelectDuct overwrites an empty value with its default prompt,
    ''' so after one call this returns that default rather than an empty string.
    ''' </summary>
    Public Property SelectionMessage As String
        Get
            Return m_SelectionMessage
        End Get
        Set(value As String)
            m_SelectionMessage = value
        End Set
    End Property

    Public ReadOnly Property DuctDiameterInFeet As Double
        Get
            Return m_DuctDiameterInFeet
        End Get
    End Property

    ''' <summary>
    ''' Computed on each read from DuctDiameterInFeet rather than stored; for example 0.5 ft reads
    ''' as 152.4 mm, and before any successful selection it converts 0.
    ''' </summary>
    Public ReadOnly Property DuctDiameterInmm As Double
        Get
            Return CsConvertUnitUtils.ConvertValueFromInternalUnits(DuctDiameterInFeet, UnitDisplayType.Millimeters)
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
    ''' Runs one interactive pick and returns the duct, or Nothing after Esc, a missing reference or
    ''' a category mismatch. Each outcome sets IsCanceled, which is reset at entry so the instance
    ''' can be reused. Fields from an earlier successful call are not cleared, so read the other
    ''' properties only while IsCanceled is False.
    ''' </summary>
    Public Function SelectDuct() As Duct
        Dim eDoc As Document = m_uidoc.Document
        Dim ePickobj As Reference = Nothing
        m_IsCanceled = False
        ' Under VB string equality with Option Compare Text, a Nothing prompt also equals
        ' String.Empty, so both get the default text.
        If m_SelectionMessage = String.Empty Then
            m_SelectionMessage = "Sélectionnez une Gaine..."
        End If

        Try
            ' PickObject blocks until the user picks an element the filter accepts; Esc raises
            ' OperationCanceledException, handled below, while any other exception leaves the
            ' method.
            ePickobj = m_uidoc.Selection.PickObject(ObjectType.Element, New DuctSelectionFilter(), m_SelectionMessage)
            If Not ePickobj Is Nothing Then
                m_PickedPoint = ePickobj.GlobalPoint
                Dim eString2 As String = m_PickedPoint.PointToString(UnitDisplayType.Millimeters)
                m_DuctElement = eDoc.GetElement(ePickobj.ElementId)
                ' Check made after the filter: only an element whose category id equals this fixed
                ' value is kept, and any other element is handled like a cancel.
                If m_DuctElement.Category.Id.Value = -2008000 Then
                    ' Implicit narrowing from Element to Duct, which throws InvalidCastException
                    ' if the element is not a Duct.
                    m_Duct = DuctElement
                    ' The nearest connector is chosen from the duct's connectors against the raw
                    ' pick point, not against the axis point computed later.
                    m_NearConnector = CsConnectorUtils.GetNearConnector(
                            CsConnectorUtils.GetDuctConnectors(Duct), m_PickedPoint)
                    m_NearConnectorPosition = m_NearConnector.Origin

                    m_Curve = m_Duct.GetCurve()
                    ' Index 0 is the curve start and 1 its end; the connector loop below compares
                    ' connector origins against these two points.
                    m_Start = m_Curve.GetEndPoint(0)
                    m_End = m_Curve.GetEndPoint(1)
                    ' On recherche les connecteurs connectés sur le début et la fin pour les influencer
                    m_Connectors = CsConnectorUtils.GetConnectors(m_Duct, Nothing)

                    ' A connector whose origin IsEqual to the start fills the start pair, and one
                    ' at the end fills the end pair. If several match the same end the last one
                    ' wins; an end with no match keeps whatever value it already had.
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

        ' These steps need m_Duct and the pick reference, so they run only after a successful
        ' pick. Because they sit outside the Try, their exceptions are not turned into a cancel.
        If Not IsCanceled Then
            m_MedianLinePoint = GetDuctMedianLinePoint(ePickobj, Duct)
            ' INIT DUCT DIAMETER
            m_DuctDiameterInFeet = Duct.get_Parameter(_BipDiameter).AsDouble()
            GetLevels()

        End If

        If IsCanceled Then Return Nothing
        CsConnectorUtils.IsConnectedToFamilyInstance(m_NearConnector)

        Return Duct
    End Function


    ''' <summary>
    ''' Places a point on the duct axis by projecting the pick onto the axis from the start point. For
    ''' example, start (0,0,0), end (10,0,0) and pick (3,4,0) give distance 3 and the result (3,0,0).
    ''' </summary>
    Private Function GetDuctMedianLinePoint(Picked As Reference, eDuct As Duct) As XYZ

        Dim ePickedPoint As XYZ = Picked.GlobalPoint
        Dim eString As String = ePickedPoint.PointToString(UnitDisplayType.Centimeters)


        Dim eCurve As Curve = Duct.GetCurve()
        Dim eStartPoint As XYZ = eCurve.GetEndPoint(0)
        Dim eEndPoint As XYZ = eCurve.GetEndPoint(1)


        Dim eString0 As String = eStartPoint.PointToString(UnitDisplayType.Centimeters)
        Dim eString1 As String = eEndPoint.PointToString(UnitDisplayType.Centimeters)

        Dim eOrigin As XYZ = eStartPoint
        Dim eVector As XYZ = ePickedPoint

        ' The axis runs from start to end; the pick is measured relative to the start.
        Dim eRefence As XYZ = eEndPoint - eStartPoint
        Dim eSelection = eVector - eOrigin

        Dim b As Boolean = CsGeometrieUtils.IsParallel(eRefence, eSelection)

        ' The dot product with the unit axis gives the signed distance of the pick along the axis,
        ' and it is not clamped. On a (0,0,0)-(10,0,0) duct a pick at (12,1,0) gives (12,0,0),
        ' past the end, and a pick behind the start gives a negative distance.
        Dim eDistance = eSelection.DotProduct(eRefence.Normalize())
        Dim eFinalPoint As XYZ = eStartPoint + eDistance * eRefence.Normalize()

        Dim eString2 As String = eFinalPoint.PointToString(UnitDisplayType.Centimeters)

        Return eFinalPoint
    End Function


    ''' <summary>
    ''' Resolves the level from the id that CsGeometrieUtils reports for the duct. TryCast gives
    ''' Nothing if that element is not a Level, yet Elevation is read right after, so the id must
    ''' name a Level. The offset and reference level come straight from the duct, and the centimetre
    ''' values stay in locals.
    ''' </summary>
    Private Sub GetLevels()
        Dim eLevelId = CsGeometrieUtils.GetDuctLevelId(m_Duct)
        m_LevelDuct = TryCast(m_Duct.Document.GetElement(eLevelId), Level)
        Dim eLevelElevation = CsConvertUnitUtils.ConvertValueFromInternalUnits(m_LevelDuct.Elevation, UnitDisplayType.Centimeters)
        m_LevelOffset = m_Duct.LevelOffset
        Dim eLevelOffset = CsConvertUnitUtils.ConvertValueFromInternalUnits(m_Duct.LevelOffset, UnitDisplayType.Centimeters)
        m_LevelReference = m_Duct.ReferenceLevel
    End Sub


#Region "Champs"


    ''' <summary>
    ''' Backing fields for the read-only properties, written only by SelectDuct and the helpers it
    ''' calls.
    ''' </summary>
    Private m_Duct As Duct
    Private m_DuctElement As Element
    Private m_DuctDiameterInFeet As Double
    Private m_DuctDiameterInmm As Double
    Private m_Curve As Curve
    Private m_Start As XYZ
    Private m_End As XYZ
    Private m_PickedPoint As XYZ
    Private m_MedianLinePoint As XYZ
    Private m_LevelDuct As Level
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
    ''' Set True on Esc, a missing reference or a category mismatch; the other properties describe a
    ''' duct only while this is False.
    ''' </summary>
    Private m_IsCanceled As Boolean
#End Region


End Class
