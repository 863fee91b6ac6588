' Interactive Revit picking helpers. Shared functions prompt the user to pick faces, edges, points
' or whole elements through a selection filter, and return the references or the picked face. Two
' stateful classes each wrap one pick, of a pipe or duct or of a clamp, and cache what they derive
' from it. Build such a class with a UIDocument and a prompt, then call its Select method before
' reading any property. Pressing ESC during a pick raises OperationCanceledException;
' SelectPlanarFace, SelectFace and both Select methods catch it, while the other pickers let it
' reach the caller.
Option Compare Text
Imports System
Imports System.Collections.Generic
Imports Autodesk.Revit
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.DB.Analysis
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports System.Windows.Forms
''' <summary>
''' Stateless pick helpers. The user sees each function's French or English prompt in the Revit
''' status bar while picking.
''' </summary>
Public Class CsSelectionGeometrieUtils

    ''' <summary>
    ''' Multi-pick of faces. PickObjects returns only after the user finishes the selection, and it
    ''' returns only references that FittingConnectedSelectionFilter accepts. A message box then
    ''' reports the count.
    ''' </summary>
    Public Shared Function SelectWallsThroughPickingFaces(ByVal selection As Autodesk.Revit.UI.Selection.Selection) As IList(Of Autodesk.Revit.DB.Reference)

        Dim refs As IList(Of Autodesk.Revit.DB.Reference) = selection.PickObjects(ObjectType.Face, New FittingConnectedSelectionFilter, "Pick Fitting faces to select Fittings")

        MessageBox.Show(String.Format("{0} objects have been picked back.", refs.Count))
        Return refs
    End Function
    ''' <summary>
    ''' Same flow as the face picker, but PickObjects returns edge references.
    ''' </summary>
    Public Shared Function SelectWallsThroughPickingEdges(ByVal selection As Autodesk.Revit.UI.Selection.Selection) As IList(Of Autodesk.Revit.DB.Reference)

        Dim refs As IList(Of Autodesk.Revit.DB.Reference) = selection.PickObjects(ObjectType.Edge, New FittingConnectedSelectionFilter, "Pick wall edges to select walls")

        MessageBox.Show(String.Format("{0} objects have been picked back.", refs.Count))
        Return refs
    End Function

    ''' <summary>
    ''' Same flow, but each returned reference is a point on an element, so its GlobalPoint holds
    ''' the clicked location.
    ''' </summary>
    Public Shared Function SelectWallsThroughPickingPoints(ByVal selection As Autodesk.Revit.UI.Selection.Selection) As IList(Of Autodesk.Revit.DB.Reference)

        Dim refs As IList(Of Autodesk.Revit.DB.Reference) = selection.PickObjects(ObjectType.PointOnElement, New FittingConnectedSelectionFilter, "Pick wall points to select walls")

        MessageBox.Show(String.Format("{0} objects have been picked back.", refs.Count))
        Return refs
    End Function

    ''' <summary>
    ''' Same flow, but each returned reference is to a whole element rather than to a subelement.
    ''' </summary>
    Public Shared Function SelectWallsThroughPickingWholeElements(ByVal selection As Autodesk.Revit.UI.Selection.Selection) As IList(Of Autodesk.Revit.DB.Reference)

        Dim refs As IList(Of Autodesk.Revit.DB.Reference) = selection.PickObjects(ObjectType.Element, New FittingConnectedSelectionFilter, "Pick whole elements to select walls")

        MessageBox.Show(String.Format("{0} objects have been picked back.", refs.Count))
        Return refs
    End Function

    Public Shared Function SelectElementFromPlanarFace(ByVal uidoc As Autodesk.Revit.UI.UIDocument) As Autodesk.Revit.DB.Reference
        ' Single element pick filtered by PlanarFacesSelectionFilter. A cancel is not caught here,
        ' so it reaches the caller as an exception.
        Return uidoc.Selection.PickObject(ObjectType.Element, New PlanarFacesSelectionFilter(uidoc.Document), "Sélectionnez une face")
    End Function

    ''' <summary>
    ''' Returns Nothing when the user cancels or when the picked face is not planar, so callers must
    ''' test the result before using it.
    ''' </summary>
    Public Shared Function SelectPlanarFace(ByVal uidoc As Autodesk.Revit.UI.UIDocument) As Autodesk.Revit.DB.PlanarFace
        Dim resultFace As PlanarFace = Nothing
        Dim pickFaceRef As Reference
        Dim pickedface As PlanarFace
        Try
            ' select a plan face as the workplane
            pickFaceRef = uidoc.Selection.PickObject(ObjectType.Face, New PlanarFacesSelectionFilter(uidoc.Document), "Veuillez choisir une face plane pour définir le plan de travail. ESC pour annuler.")

            If pickFaceRef IsNot Nothing Then
                ' GetGeometryObjectFromReference resolves the reference to its face; TryCast
                ' yields Nothing for a non-planar face instead of throwing.
                pickedface = TryCast(uidoc.Document.GetElement(pickFaceRef).GetGeometryObjectFromReference(pickFaceRef), PlanarFace)
                resultFace = pickedface
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
        End Try
        Return resultFace
    End Function
    ''' <summary>
    ''' Fills eReference with the pick and returns the face as a general Face. IsCanceled is only
    ''' ever set to True here, so the caller must set it to False before calling.
    ''' </summary>
    Public Shared Function SelectFace(ByVal uidoc As Autodesk.Revit.UI.UIDocument, ByRef eReference As Reference, ByVal SelectionMessage As String, ByRef IsCanceled As Boolean) As Autodesk.Revit.DB.Face
        Dim resultFace As Face = Nothing
        Dim pickedface1 As Face

        ' In VB a Nothing string compares equal to String.Empty, so both Nothing and "" fall back
        ' to the default prompt.
        If SelectionMessage = String.Empty Then SelectionMessage = "Veuillez choisir une face plane pour définir le plan de travail. ESC pour annuler."
        Try
            ' select a plan face as the workplane
            eReference = uidoc.Selection.PickObject(ObjectType.Face, New PlanarFacesSelectionFilter(uidoc.Document), SelectionMessage)
            If eReference IsNot Nothing Then
                eReference.ConvertToStableRepresentation(uidoc.Document)
                ' TryCast to Face gives Nothing if the reference resolves to some other geometry
                ' object.
                pickedface1 = TryCast(uidoc.Document.GetElement(eReference).GetGeometryObjectFromReference(eReference), Face)
                resultFace = pickedface1
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            ' A cancelled pick leaves resultFace as Nothing, so the function returns Nothing with
            ' IsCanceled True.
            IsCanceled = True
        End Try
        Return resultFace
    End Function


End Class
''' <summary>
''' Holds one picked pipe or duct and the geometry, diameter, connector and level data read from it.
''' Every value is filled by SelectPipeOrDuct, and the properties only expose the cached fields.
''' </summary>
Public Class CsSelectionPipeOrDuctUtils
    Private m_uidoc As Autodesk.Revit.UI.UIDocument
    Private m_SelectionMessage As String                ' Message à afficher à l'utilisateur
    ''' <summary>
    ''' Records which branch of SelectPipeOrDuct ran, pipe or duct.
    ''' </summary>
    Private m_SelectionType As SelectedConduitType
    Private m_Pipe As Autodesk.Revit.DB.Plumbing.Pipe
    Private m_Duct As Autodesk.Revit.DB.Mechanical.Duct
    Private m_Element As Autodesk.Revit.DB.Element
    ''' <summary>
    ''' Diameter in Revit internal units (feet), read straight from the element parameter.
    ''' </summary>
    Private m_DiameterInFeet As Double
    ''' <summary>
    ''' The DiameterInmm property recomputes from m_DiameterInFeet rather than returning this field.
    ''' </summary>
    Private m_DiameterInmm As Double
    ''' <summary>
    ''' Holds centimetres (FeetToCentimeter), unlike the coordinate fields, which stay in feet.
    ''' </summary>
    Private m_Length As Double
    Private m_Curve As Autodesk.Revit.DB.Curve
    Private m_Start As Autodesk.Revit.DB.XYZ
    Private m_End As Autodesk.Revit.DB.XYZ
    ''' <summary>
    ''' Not normalized: its length equals the curve's straight start-to-end distance.
    ''' </summary>
    Private m_Vector As Autodesk.Revit.DB.XYZ
    Private m_PickedPoint As Autodesk.Revit.DB.XYZ
    ''' <summary>
    ''' Projection of the picked point onto the element's axis line.
    ''' </summary>
    Private m_MedianLinePoint As Autodesk.Revit.DB.XYZ
    Private m_Level As Autodesk.Revit.DB.Level
    Private m_LevelOffset As Double
    Private m_LevelReference As Autodesk.Revit.DB.Level
    ''' <summary>
    ''' The element's connector closest to the picked point; its Origin is cached in
    ''' m_NearConnectorPosition.
    ''' </summary>
    Private m_NearConnector As Autodesk.Revit.DB.Connector
    Private m_NearConnectorPosition As Autodesk.Revit.DB.XYZ
    Private m_IsCanceled As Boolean

    ''' <summary>
    ''' Passed to Element.Parameter in the pipe branch to read the diameter as a Double in internal
    ''' units.
    ''' </summary>
    Private Const _BipPipeDiameter As BuiltInParameter = -1140225
    ''' <summary>
    ''' Used the same way in the duct branch.
    ''' </summary>
    Private Const _BipCurveDiameter As BuiltInParameter = -1114103

    Public ReadOnly Property PipeElement As Autodesk.Revit.DB.Plumbing.Pipe
        Get
            Return m_Pipe
        End Get
    End Property
    ''' <summary>
    ''' Setting this changes only m_Duct; the curve, diameter and level fields keep their values
    ''' from the last pick.
    ''' </summary>
    Public Property DuctElement As Autodesk.Revit.DB.Mechanical.Duct
        Get
            Return m_Duct
        End Get
        Set(value As Autodesk.Revit.DB.Mechanical.Duct)
            m_Duct = value
        End Set
    End Property
    Public ReadOnly Property PipeOrDuctElement As Autodesk.Revit.DB.Element
        Get
            Return m_Element
        End Get
    End Property
    Public ReadOnly Property PickedPoint As Autodesk.Revit.DB.XYZ
        Get
            Return m_PickedPoint
        End Get
    End Property
    Public ReadOnly Property MedianLinePoint As Autodesk.Revit.DB.XYZ
        Get
            Return m_MedianLinePoint
        End Get
    End Property
    Public ReadOnly Property LevelPipe As Autodesk.Revit.DB.Level
        Get
            Return m_Level
        End Get
    End Property
    Public ReadOnly Property LevelOffset As Double
        Get
            Return m_LevelOffset
        End Get
    End Property
    Public ReadOnly Property LevelReference As Autodesk.Revit.DB.Level
        Get
            Return m_LevelReference
        End Get
    End Property
    Public ReadOnly Property NearConnector As Autodesk.Revit.DB.Connector
        Get
            Return m_NearConnector
        End Get
    End Property
    Public ReadOnly Property NearConnectorPosition As Autodesk.Revit.DB.XYZ
        Get
            Return m_NearConnectorPosition
        End Get
    End Property
    Public ReadOnly Property IsCanceled As Boolean
        Get
            Return m_IsCanceled
        End Get
    End Property

    Public Property SelectionMessage As String
        Get
            Return m_SelectionMessage
        End Get
        Set(value As String)
            m_SelectionMessage = value
        End Set
    End Property
    Public ReadOnly Property DiameterInFeet As Double
        Get
            Return m_DiameterInFeet
        End Get
    End Property
    Public ReadOnly Property DiameterInmm As Double
        Get
            ' Converted from internal feet on each read. For example, 0.5 ft gives 152.4 mm.
            Return CsConvertUnitUtils.ConvertValueFromInternalUnits(m_DiameterInFeet, UnitDisplayType.Millimeters)
        End Get
    End Property
    Public ReadOnly Property Curve As Autodesk.Revit.DB.Curve
        Get
            Return m_Curve
        End Get
    End Property
    Public ReadOnly Property Start As Autodesk.Revit.DB.XYZ
        Get
            Return m_Start
        End Get
    End Property
    Public ReadOnly Property [End] As Autodesk.Revit.DB.XYZ
        Get
            Return m_End
        End Get
    End Property
    ''' <summary>
    ''' Writable, so a caller may replace the start-to-end vector set by SelectPipeOrDuct.
    ''' </summary>
    Public Property Vector As Autodesk.Revit.DB.XYZ
        Get
            Return m_Vector
        End Get
        Set(value As Autodesk.Revit.DB.XYZ)
            m_Vector = value
        End Set
    End Property
    Public ReadOnly Property SelectionType As SelectedConduitType
        Get
            Return m_SelectionType
        End Get
    End Property
    ''' <summary>
    ''' Centimetres: a 10 ft curve gives 304.8.
    ''' </summary>
    Public ReadOnly Property Length As Double
        Get
            Return m_Length
        End Get
    End Property
    ''' <summary>
    ''' Only stores the document and prompt; no picking happens until SelectPipeOrDuct is called.
    ''' </summary>
    Public Sub New(ByVal uidoc As Autodesk.Revit.UI.UIDocument, ByVal SelectionMessage As String)
        m_uidoc = uidoc
        m_SelectionMessage = SelectionMessage
    End Sub
    ''' <summary>
    ''' Prompts for one element through PipeOrDuctSelectionFilter, then fills every cached field
    ''' according to the element's category. IsCanceled is only ever set to True here, never
    ''' cleared, so check it on a fresh instance after each call.
    ''' </summary>
    Public Function SelectPipeOrDuct() As Element
        Dim doc As Document = m_uidoc.Document
        Dim pickPipeOrDuctRef As Reference = Nothing
        ' Initial value, replaced by the picked element's category once a pick succeeds.
        Dim SelectedElementCategory As BuiltInCategory = CType(-1, BuiltInCategory)
        ' select pipe
        If m_SelectionMessage = String.Empty Then m_SelectionMessage = "Sélectionnez un tuyau ou une gaine circulaire..."

        Try
            ' select a Pipe
            pickPipeOrDuctRef = m_uidoc.Selection.PickObject(ObjectType.Element, New PipeOrDuctSelectionFilter, m_SelectionMessage)
            If pickPipeOrDuctRef IsNot Nothing Then
                ' For an element pick, GlobalPoint is the model point where the user clicked; the
                ' connector search and the axis projection both start from it.
                m_PickedPoint = pickPipeOrDuctRef.GlobalPoint
                Dim msg As String = PickedPoint.PointToString(UnitDisplayType.Millimeters)
                m_Element = doc.GetElement(pickPipeOrDuctRef.ElementId)
                ' Get the type of Conduit selected: pipe or duct
                SelectedElementCategory = CType(m_Element.Category.Id.Value, BuiltInCategory)
                ' The category id is compared as a BuiltInCategory to choose between the pipe and
                ' duct branches.
                Select Case SelectedElementCategory
                    Case BuiltInCategory.OST_PipeCurves ' COnduit is a pipe
                        m_SelectionType = SelectedConduitType.Pipe
                        ' Implicit narrowing from Element to Pipe, which this category guarantees.
                        m_Pipe = m_Element
                        ' Chooses, among the pipe's connectors, the one nearest the clicked point.
                        ' NearConnector, read on the next line, returns this field.
                        m_NearConnector = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetPipeConnectors(m_Pipe), PickedPoint)
                        m_NearConnectorPosition = NearConnector.Origin
                        ' The line of the pipe
                        m_Curve = m_Pipe.GetCurve()
                        m_Start = m_Curve.GetEndPoint(0)
                        m_End = m_Curve.GetEndPoint(1)
                        ' For example, start (0,0,0) and end (10,0,0) give (10,0,0).
                        m_Vector = m_End - m_Start
                        ' Find the point on the Duct which is the closest to the picked point 
                        ' and which belongs to the line of the pipe
                        ' This point is NOT the same as the pickedpoint.Exemple, if we pick a face of a pipe (lateral face or front face), 
                        m_MedianLinePoint = GetPipeMedianLinePoint(pickPipeOrDuctRef, m_Pipe)
                        m_DiameterInFeet = m_Pipe.Parameter(_BipPipeDiameter).AsDouble()
                        m_DiameterInmm = m_DiameterInFeet.FeetToMilimeter()
                        m_Length = m_Curve.ApproximateLength.FeetToCentimeter
                        ' Must run after m_Pipe is assigned, because it reads the level data from
                        ' m_Pipe.
                        GetPipeLevels()
                    ' The duct branch repeats the pipe steps using the duct's connectors, curve
                    ' and its own diameter parameter.
                    Case BuiltInCategory.OST_DuctCurves
                        m_SelectionType = SelectedConduitType.Duct
                        m_Duct = m_Element
                        m_NearConnector = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetDuctConnectors(m_Duct), PickedPoint)
                        m_NearConnectorPosition = NearConnector.Origin
                        ' The median line of the duct
                        m_Curve = m_Duct.GetCurve()
                        m_Start = m_Curve.GetEndPoint(0)
                        m_End = m_Curve.GetEndPoint(1)
                        m_Vector = m_End - m_Start
                        ' Find the point on the Duct which is the closest to the picked point 
                        ' and which belongs to the median line of the duct
                        m_MedianLinePoint = GetDuctMedianLinePoint(pickPipeOrDuctRef, m_Duct)
                        ' Reads the parameter named by _BipCurveDiameter, not the pipe one, in
                        ' internal feet.
                        m_DiameterInFeet = m_Duct.Parameter(_BipCurveDiameter).AsDouble()
                        m_DiameterInmm = m_DiameterInFeet.FeetToMilimeter()
                        m_Length = m_Curve.ApproximateLength.FeetToCentimeter
                        ' Must follow the assignment of m_Duct, which it reads.
                        GetDuctLevels()
                    ' Another category: m_Element stays set to the picked element but IsCanceled
                    ' becomes True, so callers must test IsCanceled rather than the return value.
                    Case Else
                        m_IsCanceled = True
                End Select
            Else
                ' A Nothing reference is treated like a cancel.
                m_IsCanceled = True
            End If

        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            ' ESC during PickObject lands here; the cached fields keep their earlier values.
            m_IsCanceled = True
        End Try
        ' On a fresh instance this is Nothing if the user cancelled before any element was set.
        Return m_Element
    End Function
    ''' <summary>
    ''' Returns the point on the pipe axis closest to the picked point, its projection on the
    ''' axis. Example: start (0,0,0), end (10,0,0) and picked point (3,4,0) give a projected
    ''' distance of 3, so the result is (3,0,0).
    ''' </summary>
    Private Function GetPipeMedianLinePoint(ByVal Picked As Reference, ByVal ePipe As Autodesk.Revit.DB.Plumbing.Pipe) As XYZ
        Dim PP As XYZ = Picked.GlobalPoint
        PP.PointToString(UnitDisplayType.Centimeters)

        ' Get the median line of the selected pipe
        Dim PipeLine As Curve = ePipe.GetCurve()
        Dim pipeStart As XYZ = PipeLine.GetEndPoint(0)
        Dim pipeEnd As XYZ = PipeLine.GetEndPoint(1)
        pipeStart.PointToString(UnitDisplayType.Centimeters)
        pipeEnd.PointToString(UnitDisplayType.Centimeters)
        ' Not unit length; it is normalized below, so param is a signed distance in feet along the
        ' axis from pipeStart.
        Dim pipeDirection As XYZ = pipeEnd - pipeStart
        Dim startToPick As XYZ = PP - pipeStart

        ' Make sure that the line we pick the point and the pipe median line are parallel
        Dim isParallel As Boolean = CsGeometrieUtils.IsParallel(pipeDirection, startToPick)

        ' Calculates picking line parameter
        Dim param As Double = startToPick.DotProduct(pipeDirection.Normalize())
        ' Gets the closest point on the pipe median line to the picking line
        Dim projectPoint As XYZ = pipeStart + param * pipeDirection.Normalize()
        projectPoint.PointToString(UnitDisplayType.Centimeters)
        ' Not clamped to the segment. With the 0 to 10 pipe of the summary, a pick at (12,1,0)
        ' gives param 12 and returns (12,0,0), beyond the end.
        Return projectPoint
    End Function
    ''' <summary>
    ''' Same projection as GetPipeMedianLinePoint, applied to the duct curve. For example, start
    ''' (0,0,0), end (0,0,4) and pick (1,1,-2) give param -2, so the result is (0,0,-2), before the
    ''' start.
    ''' </summary>
    Private Function GetDuctMedianLinePoint(ByVal Picked As Reference, ByVal eDuct As Autodesk.Revit.DB.Mechanical.Duct) As XYZ
        Dim PP As XYZ = Picked.GlobalPoint
        PP.PointToString(UnitDisplayType.Centimeters)

        ' Get the median line of the selected duct
        Dim DuctLine As Curve = eDuct.GetCurve()
        Dim ductStart As XYZ = DuctLine.GetEndPoint(0)
        Dim ductEnd As XYZ = DuctLine.GetEndPoint(1)
        ductStart.PointToString(UnitDisplayType.Centimeters)
        ductEnd.PointToString(UnitDisplayType.Centimeters)
        Dim ductDirection As XYZ = ductEnd - ductStart
        Dim startToPick As XYZ = PP - ductStart

        ' Make sure that the line we pick the point and the duct median line are parallel
        Dim isParallel As Boolean = CsGeometrieUtils.IsParallel(ductDirection, startToPick)

        ' Calculates picking line parameter
        Dim param As Double = startToPick.DotProduct(ductDirection.Normalize())
        ' Gets the closest point on the duct median line to the picking line
        Dim projectPoint As XYZ = ductStart + param * ductDirection.Normalize()
        projectPoint.PointToString(UnitDisplayType.Centimeters)
        Return projectPoint
    End Function
    ''' <summary>
    ''' Requires m_Pipe. It resolves the pipe's level through CsGeometrieUtils.GetPipeLevelId, then
    ''' caches the level, offset and reference level.
    ''' </summary>
    Private Sub GetPipeLevels()
        Dim PipeLevelId As ElementId = CsGeometrieUtils.GetPipeLevelId(m_Pipe)
        m_Level = TryCast(m_Pipe.Document.GetElement(PipeLevelId), Level)
        Dim value As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(m_Level.Elevation, UnitDisplayType.Centimeters)
        ' Kept in internal units (feet); the centimetre conversion below goes only into a local
        ' variable.
        m_LevelOffset = m_Pipe.LevelOffset
        Dim LevelOffset As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(m_Pipe.LevelOffset, UnitDisplayType.Centimeters)
        m_LevelReference = m_Pipe.ReferenceLevel
    End Sub
    ''' <summary>
    ''' Duct version of GetPipeLevels; requires m_Duct to be set.
    ''' </summary>
    Private Sub GetDuctLevels()
        Dim DuctLevelId As ElementId = CsGeometrieUtils.GetDuctLevelId(m_Duct)
        m_Level = TryCast(m_Duct.Document.GetElement(DuctLevelId), Level)
        Dim value As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(m_Level.Elevation, UnitDisplayType.Centimeters)
        m_LevelOffset = m_Duct.LevelOffset
        Dim LevelOffset As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(m_Duct.LevelOffset, UnitDisplayType.Centimeters)
        m_LevelReference = m_Duct.ReferenceLevel
    End Sub

End Class
''' <summary>
''' Holds one picked clamp and its diameter and level, filled by SelectClamp through
''' ClampSelectionFilter.
''' </summary>
Public Class CsSelectionClampUtils
    Private m_uidoc As Autodesk.Revit.UI.UIDocument
    Private m_SelectionMessage As String                ' Message à afficher à l'utilisateur
    Private m_ClampFis As Autodesk.Revit.DB.FamilyInstance
    Private m_ClampElement As Autodesk.Revit.DB.Element
    ''' <summary>
    ''' Internal units (feet); ClampDiameterInmm converts it on demand.
    ''' </summary>
    Private m_ClampDiameterInFeet As Double
    Private m_ClampDiameterInmm As Double
    Private m_PickedPoint As Autodesk.Revit.DB.XYZ
    Private m_PositionPoint As Autodesk.Revit.DB.XYZ
    Private m_LevelClamp As Autodesk.Revit.DB.Level
    Private m_LevelOffset As Double
    Private m_LevelReference As Autodesk.Revit.DB.Level
    Private m_IsCanceled As Boolean

    Public ReadOnly Property Clamp As Autodesk.Revit.DB.FamilyInstance
        Get
            Return m_ClampFis
        End Get
    End Property
    Public ReadOnly Property ClampElement As Autodesk.Revit.DB.Element
        Get
            Return m_ClampElement
        End Get
    End Property
    Public ReadOnly Property PickedPoint As Autodesk.Revit.DB.XYZ
        Get
            Return m_PickedPoint
        End Get
    End Property
    Public ReadOnly Property PositionPoint As Autodesk.Revit.DB.XYZ
        Get
            Return m_PositionPoint
        End Get
    End Property
    Public ReadOnly Property LevelClamp As Autodesk.Revit.DB.Level
        Get
            Return m_LevelClamp
        End Get
    End Property
    Public ReadOnly Property LevelOffset As Double
        Get
            Return m_LevelOffset
        End Get
    End Property
    Public ReadOnly Property LevelReference As Autodesk.Revit.DB.Level
        Get
            Return m_LevelReference
        End Get
    End Property
    Public ReadOnly Property IsCanceled As Boolean
        Get
            Return m_IsCanceled
        End Get
    End Property

    Public Property SelectionMessage As String
        Get
            Return m_SelectionMessage
        End Get
        Set(value As String)
            m_SelectionMessage = value
        End Set
    End Property
    Public ReadOnly Property ClampDiameterInFeet As Double
        Get
            Return m_ClampDiameterInFeet
        End Get
    End Property
    Public ReadOnly Property ClampDiameterInmm As Double
        Get
            Return CsConvertUnitUtils.ConvertValueFromInternalUnits(ClampDiameterInFeet, UnitDisplayType.Millimeters)
        End Get
    End Property
    ''' <summary>
    ''' Stores only the document and prompt; SelectClamp does the picking.
    ''' </summary>
    Public Sub New(ByVal uidoc As Autodesk.Revit.UI.UIDocument, ByVal SelectionMessage As String)
        m_uidoc = uidoc
        m_SelectionMessage = SelectionMessage
    End Sub
    ''' <summary>
    ''' Clears IsCanceled first, so one instance can be reused for several picks. Returns the clamp
    ''' only when its category is OST_PipeAccessory; otherwise it returns Nothing with IsCanceled
    ''' True.
    ''' </summary>
    Public Function SelectClamp() As Autodesk.Revit.DB.FamilyInstance
        Dim doc As Document = m_uidoc.Document
        Dim pickclampRef As Reference = Nothing
        Dim ClampElement As Autodesk.Revit.DB.Element
        Dim ClampFis As Autodesk.Revit.DB.FamilyInstance = Nothing
        m_IsCanceled = False

        ' Goes through the property; a Nothing or empty prompt gets the default text.
        If SelectionMessage = String.Empty Then SelectionMessage = "Sélectionnez un collier..."

        Try
            ' select a Clamp
            pickclampRef = m_uidoc.Selection.PickObject(ObjectType.Element, New ClampSelectionFilter, m_SelectionMessage)
            If pickclampRef IsNot Nothing Then
                Dim Point As XYZ = pickclampRef.GlobalPoint
                ClampElement = doc.GetElement(pickclampRef.ElementId)
                m_ClampElement = ClampElement
                ' m_ClampElement and m_ClampFis are set before the category test, so the Clamp
                ' property holds the picked element even when the category test sets IsCanceled.
                m_ClampFis = ClampElement
                If ClampElement.Category.Id.Value = BuiltInCategory.OST_PipeAccessory Then
                    ClampFis = ClampElement

                Else
                    m_IsCanceled = True
                End If
            Else
                m_IsCanceled = True
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            m_IsCanceled = True

        End Try
        ' The diameter and levels are read only after a successful pick of the right category,
        ' since they dereference m_ClampFis.
        If IsCanceled = False Then
            m_ClampDiameterInFeet = m_ClampFis.LookupParameter("d").AsDouble.FeetToMilimeter()
            ' LookupParameter takes the parameter named "d" on the instance; the stored value is
            ' the raw AsDouble in feet.
            m_ClampDiameterInFeet = m_ClampFis.LookupParameter("d").AsDouble
            GetLevels()
        End If

        Return ClampFis
    End Function
    ''' <summary>
    ''' Resolves only LevelClamp from the clamp's LevelId; TryCast gives Nothing if that element is
    ''' not a Level.
    ''' </summary>
    Private Sub GetLevels()
        Dim PipeLevelId As ElementId = Clamp.LevelId
        m_LevelClamp = TryCast(Clamp.Document.GetElement(PipeLevelId), Level)
        Dim value As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(LevelClamp.Elevation, UnitDisplayType.Centimeters)
    End Sub
End Class
