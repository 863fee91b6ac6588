' Finds which face of a support family instance is nearest to a selected pipe or duct and records
' that intersection. The constructor gathers the support's candidate faces once. Compute projects
' a point from the pipe onto each face and keeps the closest valid result in the class fields. It
' then resolves a stable reference string for that face from the family symbol's geometry. The
' remaining helpers collect solids, faces and meshes from Revit geometry, and read-only properties
' expose the outcome.
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Structure
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common
Imports Gravity.API.ModularSupportSystem.CsPlaceClampUtils
Imports System
Imports System.Collections.Generic
Imports System.Text



Namespace Gravity.API.ModularSupportSystem
Public Class CsSupportageUtils

#Region "Declaration"

    Private m_Doc As Document
    Dim m_ElementSupport As Element
    Private m_FisSupport As FamilyInstance
    ''' <summary>
    ''' Filled once by the constructor and never rebuilt, so later changes to ElementSupport do not
    ''' change the faces that Compute tests.
    ''' </summary>
    Private m_ListFaces As List(Of Face) = Nothing
    Private m_FacesCount As Integer

    Private m_ShowMessage As Boolean
    Private m_IntersectionItemValues As IntersectionItemValues
    ''' <summary>
    ''' Starts true when no candidate face was found; SetProperties later overwrites it with the
    ''' chosen face's value.
    ''' </summary>
    Private m_Cancelled As Boolean
    Private m_Failed As Boolean
    Private m_IntersectionResult As IntersectionResult
    Private m_IntersectionDistance As Double
    ''' <summary>
    ''' Set only through SetProperties, and never reset, so it keeps the face from an earlier
    ''' Compute call when a later call finds no valid face.
    ''' </summary>
    Private m_NearFace As Face
    Private m_Aboveline As Line
    Private m_ClampProjectionPoint As XYZ
    Private m_IntersectionPoint As XYZ
    Private m_CtrlValues As TypeError

    ''' <summary>
    ''' Holds the face's own reference string after SetProperties, then the symbol-based string once
    ''' Compute finds a near face.
    ''' </summary>
    Private m_StableRepresentation As String
    Private m_ErrorMessage As String

#End Region

#Region "Constructor"

    Public Sub New(doc As Document, FisSupport As FamilyInstance, ShowMessage As Boolean)

        ' The order matters: m_ShowMessage and m_ElementSupport must be set before GetFacesSupport
        ' runs, because it reads ShowMessage and ListInstanceFaces reads the element.
        m_Doc = doc
        m_FisSupport = FisSupport
        m_ShowMessage = ShowMessage
        m_ElementSupport = m_Doc.GetElement(m_FisSupport.Id)
        m_ListFaces = GetFacesSupport()
        m_FacesCount = m_ListFaces.Count
        m_Cancelled = m_ListFaces.Count = 0

    End Sub

#End Region


#Region "Property"

    Public ReadOnly Property Cancelled() As Boolean
        Get
            Return m_Cancelled
        End Get
    End Property

    Public ReadOnly Property Failed() As Boolean
        Get
            Return m_Failed
        End Get
    End Property

    Public Property ShowMessage() As Boolean
        Get
            Return m_ShowMessage
        End Get
        Set(ByVal Value As Boolean)
            m_ShowMessage = Value
        End Set
    End Property

    Public ReadOnly Property IntersectionResult() As IntersectionResult
        Get
            Return m_IntersectionResult
        End Get
    End Property

    Public ReadOnly Property IntersectionDistance() As Double
        Get
            Return m_IntersectionDistance
        End Get
    End Property

    Public ReadOnly Property NearFace() As Face
        Get
            Return m_NearFace
        End Get
    End Property

    Public ReadOnly Property Aboveline() As Line
        Get
            Return m_Aboveline
        End Get
    End Property

    Public ReadOnly Property ClampProjectionPoint() As XYZ
        Get
            Return m_ClampProjectionPoint
        End Get
    End Property

    Public ReadOnly Property IntersectionPoint() As XYZ
        Get
            Return m_IntersectionPoint
        End Get
    End Property

    Public ReadOnly Property IntersectionItemValues() As IntersectionItemValues
        Get
            Return m_IntersectionItemValues
        End Get
    End Property

    Public ReadOnly Property CtrlValues() As TypeError
        Get
            Return m_CtrlValues
        End Get
    End Property

    Public ReadOnly Property StableRepresentation() As String
        Get
            Return m_StableRepresentation
        End Get
    End Property

    Public ReadOnly Property ErrorMessage() As String
        Get
            Return m_ErrorMessage
        End Get
    End Property

    Public ReadOnly Property FacesCount As Integer
        Get
            Return m_FacesCount
        End Get
    End Property

    ''' <summary>
    ''' Changing this after construction affects GetSymbolStableRepresentation but not the face list
    ''' already built.
    ''' </summary>
    Public Property ElementSupport As Element
        Get
            Return m_ElementSupport
        End Get
        Set(ByVal Value As Element)
            m_ElementSupport = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Calcule la distance d'intersection avec le tuyau supérieur par rapport à l'homme porte ou au plafond
    ''' par rapport à l'ensemble des face sélectionnées sur le supportage.
    ''' On garde la distance la plus petite des intersections
    ''' </summary>
    Public Sub Compute(SelectedPipeOrDuct As CsSelectionPipeOrDuctUtils)

        ' Keeps the running minimum distance; IsDistancedefined marks whether any valid face has
        ' been kept yet, so the first valid face is accepted whatever its distance.
        Dim IntersectionDistance As Double
        Dim IsDistancedefined As Boolean
        Dim Itemvalues As IntersectionItemValues = Nothing

        For Each eFace In m_ListFaces

            'Calcule de l'intersection avec le tuyau supérieur : 
            Itemvalues = CalculeIntersection(eFace, SelectedPipeOrDuct)

            With Itemvalues
                ' A face counts only when Face.Project returned a result and ControlValues raised
                ' no error; other faces are skipped without touching the stored fields.
                If Not .IntersectionResult Is Nothing Then
                    If Itemvalues.CtrlValues = TypeError.None Then
                        If Not IsDistancedefined Then
                            IntersectionDistance = .IntersectionDistance
                            ' NearFace is set on the item before SetProperties copies it, which is
                            ' how m_NearFace receives the winning face.
                            .NearFace = eFace
                            SetProperties(Itemvalues)
                            IsDistancedefined = True
                        Else
                            ' The comparison is strict, so on ties the earlier face stays. For
                            ' distances 120, 85, 85 the first face is kept, then the second, and
                            ' the third does not replace it.
                            If IntersectionDistance > .IntersectionDistance Then
                                IntersectionDistance = .IntersectionDistance
                                .NearFace = eFace
                                SetProperties(Itemvalues)
                            End If
                        End If
                    End If
                End If

            End With
        Next

        ' With no valid face m_NearFace stays Nothing (unless set by an earlier call), and the
        ' stable representation is not recomputed.
        If Not m_NearFace Is Nothing Then
            Itemvalues.StableRepresentation = GetSymbolStableRepresentation()
            m_StableRepresentation = Itemvalues.StableRepresentation
        End If

    End Sub

    Private Sub SetProperties(Itemvalues As IntersectionItemValues)

        ' Copies every result field at once, so the class fields always describe a single face's
        ' intersection rather than a mix of several.
        With Itemvalues

            m_Cancelled = .Cancelled
            m_Failed = .Failed
            m_IntersectionResult = .IntersectionResult
            m_IntersectionDistance = .IntersectionDistance
            m_NearFace = .NearFace
            m_Aboveline = .Aboveline
            m_ClampProjectionPoint = .ClampProjectionPoint
            m_IntersectionPoint = .IntersectionPoint
            m_CtrlValues = .CtrlValues
            m_StableRepresentation = .StableRepresentation
            m_ErrorMessage = .ErrorMessage

        End With

    End Sub

#Region "Faces"


    ''' <summary>
    ''' Retourne une liste de toutes les faces de l'eSupportage
    ''' </summary>
    Private Function GetFacesSupport() As List(Of Face)


        '----------- Référence sur les Options de récupération des faces  -------------------
        Dim OptionsFaces = New Options
        ' récupère les informations de géométrie (type Face).
        OptionsFaces.ComputeReferences = True
        OptionsFaces.IncludeNonVisibleObjects = False
        OptionsFaces.DetailLevel = ViewDetailLevel.Fine
        '--------------------------------------------------------------------------------

        Dim eListFaces As List(Of Face)
        ' ListInstanceFaces does the collection and filtering; this method only adds the optional
        ' warning dialog when nothing qualifies.
        eListFaces = ListInstanceFaces(m_ElementSupport)

        If ShowMessage Then

            Dim eSb As New StringBuilder()
            Dim tDialog As New TaskDialog("Recherche des eFaces")

            ' The dialog appears only when ShowMessage is on and the list is empty; the
            ' constructor then leaves Cancelled true.
            If eListFaces.Count <= 0 Then
                With eSb
                    .Clear()
                    .AppendLine("Aucune Face valide trouvée sur cette élément !.")
                    .AppendLine()
                End With
                Dim tDLg = New TaskDialog("Recherche des eFaces valides d'un supportage") With {
                    .MainIcon = TaskDialogIcon.TaskDialogIconNone,
                    .MainContent = eSb.ToString()
                }
                tDLg.Show()
            End If
        End If

        Return eListFaces

    End Function

    Private Function ListInstanceFaces(eElement As Element) As List(Of Face)

        Dim eListFaces = New List(Of Face)
        Dim eSolids As FaceArray = CsSolidAndFaceUtils.GetArrayFaces(eElement)

        '----------- Référence sur les Options de récupération des faces  -------------------
        Dim OptionsFaces = New Options
        ' récupère les informations de géométrie (type Face).
        OptionsFaces.ComputeReferences = True
        OptionsFaces.IncludeNonVisibleObjects = False
        OptionsFaces.DetailLevel = ViewDetailLevel.Fine
        '--------------------------------------------------------------------------------
        Dim Geom As Autodesk.Revit.DB.GeometryElement
        ' The element is read as a FamilyInstance to get its geometry; it comes from the support
        ' instance's own Id in the constructor.
        Dim FisInst = TryCast(eElement, FamilyInstance)
        ' ------------------------------------------------------------


        Geom = FisInst.Geometry(OptionsFaces)
        Dim ListFaces = New List(Of Face)()
        CsSolidAndFaceUtils.GetAllFaces(Geom, ListFaces)


        Dim geoElement As Autodesk.Revit.DB.GeometryElement
        geoElement = eElement.Geometry(OptionsFaces)
        Dim AllFaces = New List(Of Face)()
        CsSolidAndFaceUtils.GetAllFaces(Geom, AllFaces)
        Dim geoInstance As Autodesk.Revit.DB.GeometryInstance

        Dim AllSolids As List(Of Solid) = New List(Of Solid)()
        Dim InstanceGeometrySolids As List(Of Solid) = New List(Of Solid)()

        Dim eGeoObject As GeometryObject
        Dim eSymbolGeometry As GeometryElement
        ' A solid placed directly in the element is added to the list. A GeometryInstance instead
        ' replaces the list with the solids of its instance geometry, so faces come from the last
        ' instance met plus any direct solids after it.
        For Each eGeoObject In geoElement
            geoInstance = TryCast(eGeoObject, GeometryInstance)
            If geoInstance Is Nothing Then
                Dim eDirectSolid = TryCast(eGeoObject, Solid)
                If eDirectSolid IsNot Nothing Then InstanceGeometrySolids.Add(eDirectSolid)
                Continue For
            End If
            Dim eSymbolGeometryProperty = geoInstance.SymbolGeometry
            eSymbolGeometry = geoInstance.GetSymbolGeometry()
            Dim eInstanceGeometry = geoInstance.GetInstanceGeometry
            ' The type test is an exact match on Solid, and GetInstanceGeometry returns the
            ' geometry already placed by the instance transform, so projections are done in model
            ' coordinates.
            InstanceGeometrySolids = (From J In eInstanceGeometry Where J.[GetType]() = GetType(Solid) Select J, S = DirectCast(J, Solid)).Select(Function(a) a.S).ToList()
            AllSolids = (From J In eSymbolGeometry Where J.[GetType]() = GetType(Solid) Select J, S = DirectCast(J, Solid)).Select(Function(a) a.S).ToList()
        Next

        Dim eFace As Face

        For Each eSolid As Solid In InstanceGeometrySolids
            Dim eSolidFaces As FaceArray = eSolid.Faces
            If eSolidFaces.Size > 0 Then
                Dim eEnumerator As System.Collections.IEnumerator = eSolidFaces.GetEnumerator()
                While eEnumerator.MoveNext()
                    eFace = DirectCast(eEnumerator.Current, Face)
                    ' Only faces larger than 15 cm² that are not cylindrical become candidates;
                    ' see FilterFace.
                    If FilterFace(eFace, 15) Then
                        eListFaces.Add(eFace)
                    End If
                End While
            End If
        Next


        Return eListFaces

    End Function

    ''' <summary>
    ''' Keeps every planar face and only those cylindrical faces that CsGeometrieUtils.IsVertical
    ''' accepts; other surface types are dropped.
    ''' </summary>
    Private Function GetSideFaces(eSolid As Solid) As List(Of Face)
        Dim eListFaces = New List(Of Face)
        Dim eSolidFaces As FaceArray = eSolid.Faces

        Dim eEnumerator As System.Collections.IEnumerator = eSolidFaces.GetEnumerator()
        While eEnumerator.MoveNext()
            Dim eFace = DirectCast(eEnumerator.Current, Face)
            If TypeOf eFace Is PlanarFace Then
                'Recupération de la face de la semelle
                eListFaces.Add(eFace)
            End If

            If TypeOf eFace Is CylindricalFace Then
                If CsGeometrieUtils.IsVertical(DirectCast(eFace, CylindricalFace)) Then
                    'Recupération de la face de la semelle
                    eListFaces.Add(eFace)
                End If
            End If
        End While

        Return eListFaces

    End Function


    Private Function FilterFace(eface As Face, MinSquare As Double) As Boolean
        ' Face.Area is in square feet internally. 0.02 ft² converts to about 18.6 cm² and passes a
        ' 15 cm² limit, while 0.01 ft² is about 9.3 cm² and fails.
        Dim eFaceSquareinCm = UnitUtils.ConvertFromInternalUnits(eface.Area, UnitTypeId.SquareCentimeters)
        Dim efaceasCylindricalFace = TryCast(eface, CylindricalFace)
        Return eFaceSquareinCm > MinSquare And efaceasCylindricalFace Is Nothing
    End Function

#End Region

#Region "Intersection"

    Private Function CalculeIntersection(iFace As Face, SelectedPipeOrDuct As CsSelectionPipeOrDuctUtils) As IntersectionItemValues

        Dim ItemValues = New IntersectionItemValues()
        'angle maxi pour le quel la hauteur du tuyau n'est plus modifée par le clampage
        Dim MaxAngle As Double = 45
        'Distance mini de l'intersection du clamp par rapport à l'axe centrale du tuyau
        Dim MiniDistance As Double = SelectedPipeOrDuct.DiameterInmm / 2 + 30
        Dim Description As String = String.Empty
        ' Averaging the min and max corners of the face's UV bounding box gives the parameter
        ' midpoint, and Evaluate turns it into a 3D point on the face.
        Dim CenterUV = (iFace.GetBoundingBox().Max + iFace.GetBoundingBox().Min) / 2
        Dim Point As XYZ = iFace.Evaluate(CenterUV)

        'décalage du point de clamp pour permettre le calcule de projection perpendiculaire, des le point de clamp
        ItemValues.ClampProjectionPoint = GetOrthogonalProjection(SelectedPipeOrDuct, Point)

        Dim Intersection As IntersectionResult
        ' Face.Project returns Nothing when the point cannot be projected onto the face; the item
        ' then keeps a Nothing IntersectionResult and Compute ignores it.
        Intersection = iFace.Project(ItemValues.ClampProjectionPoint)

        ' Computed before the projection test, so even a face with no intersection carries its own
        ' reference string.
        ItemValues.StableRepresentation = GetStableRepresentation(m_Doc, iFace)
        If Not Intersection Is Nothing Then

            With ItemValues
                .IntersectionResult = Intersection
                .IntersectionPoint = Intersection.XYZPoint
                ' Intersection.Distance is in feet and is converted here to metric units before it
                ' is compared with the other faces in Compute.
                .IntersectionDistance = UnitsExtensionMethods.FeetToUnit(Intersection.Distance, UnitDisplayType.Metric, 4)
                .Aboveline = Line.CreateBound(ItemValues.ClampProjectionPoint, ItemValues.IntersectionPoint)
                ' The line runs from the projected point to the point on the face, and its
                ' direction is checked against the pipe vector with the 45° and minimum-distance
                ' limits. The result decides whether Compute may keep this face.
                .CtrlValues = CsPlaceClampUtils.ControlValues(SelectedPipeOrDuct.Vector, .Aboveline, MaxAngle, MiniDistance, .ErrorMessage)

                If .CtrlValues <> TypeError.None Then
                    Select Case ItemValues.CtrlValues
                        Case TypeError.IsPerpendicular, TypeError.TooShort
                            'On a pas fait l'intersection avec le suport et c'est normal que ce ne soit pas orthogonal.
                            'au type de support où il peut ne pas y avoir d'intersections
                        Case Else

                    End Select
                End If
            End With

        End If

        Return ItemValues

    End Function
#End Region

#Region "StableRepresentation"

    ''' <summary>
    ''' Builds the stable reference string from the family symbol's geometry, not the instance
    ''' geometry. Faces are therefore matched to m_NearFace by Face.Id rather than by object
    ''' identity.
    ''' </summary>
    Private Function GetSymbolStableRepresentation() As String
        Dim StablePath As String = String.Empty
        Dim StableRepresentationTemp As String
        Dim eOptions = New Options
        eOptions.ComputeReferences = True
        eOptions.IncludeNonVisibleObjects = False
        eOptions.DetailLevel = ViewDetailLevel.Fine


        Dim gelem As GeometryElement
        Dim AllSolids As List(Of Solid) = New List(Of Solid)()

        gelem = m_ElementSupport.Geometry(eOptions)
        Dim eGe As GeometryObject

        ' As in ListInstanceFaces, each GeometryInstance replaces the solid list with its symbol
        ' solids, while direct solids are added to the current list.
        For Each eGe In gelem

            Dim eGeoInstance As GeometryInstance = TryCast(eGe, GeometryInstance)
            If eGeoInstance Is Nothing Then
                Dim eDirectSolid = TryCast(eGe, Solid)
                If eDirectSolid IsNot Nothing Then AllSolids.Add(eDirectSolid)
                Continue For
            End If
            Dim eSymbolGeom = eGeoInstance.SymbolGeometry()
            AllSolids = (From J In eSymbolGeom Where J.[GetType]() = GetType(Solid) Select J, S = DirectCast(J, Solid)).Select(Function(a) a.S).ToList()

        Next

        For Each eSolid As Solid In AllSolids
            Dim eSolidFaces As FaceArray = eSolid.Faces

            If eSolidFaces.Size > 0 Then
                Dim eEnumerator As System.Collections.IEnumerator = eSolidFaces.GetEnumerator()
                While eEnumerator.MoveNext()
                    Dim eBrowsedFace = DirectCast(eEnumerator.Current, Face)

                    ' GetFaceId is called on m_NearFace, so this method needs Compute to have set
                    ' it first, which is why Compute guards the call.
                    If GetFaceId(eBrowsedFace) = GetFaceId(m_NearFace) Then
                        Dim eReference As Autodesk.Revit.DB.Reference = eBrowsedFace.Reference
                        If eReference IsNot Nothing Then
                            StablePath = eReference.ConvertToStableRepresentation(m_Doc)
                            StableRepresentationTemp = StablePath
                            ' Exit For leaves the outer For Each over solids from inside the While
                            ' loop, so the first matching face with a reference wins.
                            Exit For
                        End If
                    End If
                End While
            End If
        Next

        ' Returns an empty string when no face matches or the matching face has no reference.
        StableRepresentationTemp = StablePath
        Return StableRepresentationTemp

    End Function

    Private Function GetFaceId(eface As Face) As Integer
        Return eface.Id
    End Function

    ''' <summary>
    ''' Same as the public overload but always uses the document stored by the constructor.
    ''' </summary>
    Private Function GetStableRepresentation(eFace As Face) As String

        Dim StablePath As String = String.Empty
        Dim eReference As Autodesk.Revit.DB.Reference = eFace.Reference

        If eReference IsNot Nothing Then
            StablePath = eReference.ConvertToStableRepresentation(m_Doc)
        End If

        Return StablePath

    End Function

    Public Function GetStableRepresentation(doc As Document, eFace As Face) As String

        Dim StablePath As String = String.Empty
        Dim eReference As Autodesk.Revit.DB.Reference = eFace.Reference

        ' A face read without ComputeReferences has no Reference, and then the empty string is
        ' returned.
        If eReference IsNot Nothing Then
            Dim eElement As Element = doc.GetElement(eReference)
            StablePath = eReference.ConvertToStableRepresentation(doc)
        End If

        Return StablePath

    End Function


    ''' <summary>
    ''' Collects every face of every solid, with no area or shape filter. GetSolids walks nested
    ''' instances, so faces from all instances are kept.
    ''' </summary>
    Private Function ListFaces1(eElement As Element) As List(Of Face)

        Dim eListFaces = New List(Of Face)
        Dim options As New Options()
        options.ComputeReferences = True
        options.IncludeNonVisibleObjects = False

        Dim gelem As GeometryElement = eElement.Geometry(options)
        Dim AllSolids As List(Of Solid) = GetSolids(gelem).ToList()

        For Each eSolid As Solid In AllSolids
            Dim eSolidFaces As FaceArray = eSolid.Faces

            If eSolidFaces.Size > 0 Then
                Dim eEnumerator As System.Collections.IEnumerator = eSolidFaces.GetEnumerator()
                While eEnumerator.MoveNext()
                    Dim eFace = DirectCast(eEnumerator.Current, Face)
                    eListFaces.Add(eFace)
                End While
            End If
        Next

        Return eListFaces

    End Function


    ''' <summary>
    ''' The geometry is transformed first and the first mesh at that level is returned.
    ''' </summary>
    Private Function fetchSomeMesh(gElem As GeometryElement, transform As Transform) As Mesh

        ' Transform the geometry into the coordinates of the current document.
        Dim returnGElem As GeometryElement = gElem.GetTransformed(transform)

        For Each gObj As GeometryObject In returnGElem
            Dim mesh As Mesh = TryCast(gObj, Mesh)
            ' Mesh geometry found!
            If mesh IsNot Nothing Then
                Return mesh
            End If
        Next

        ' Otherwise the method recurses into the first GeometryInstance only, with its transform
        ' combined with the one passed in. Nothing is returned when no mesh is reached this way.
        For Each gObj As GeometryObject In gElem
            ' Look for a geometry instance
            Dim gInst As GeometryInstance = TryCast(gObj, GeometryInstance)
            If gInst IsNot Nothing Then
                Dim instanceTrans As Transform = gInst.Transform
                Dim newTrans As Transform = instanceTrans.Multiply(transform)
                ' Recurse.
                Return fetchSomeMesh(gInst.SymbolGeometry, newTrans)
            End If
        Next

        ' No mesh found.
        Return Nothing


    End Function

#Region "Solids"

    ''' <summary>
    ''' Lazily yields solids in document order, recursing into instance geometry and nested geometry
    ''' elements, so nested solids appear at the place of their parent object.
    ''' </summary>
    Private Iterator Function GetSolids(eGeometryObjects As IEnumerable(Of GeometryObject)) As IEnumerable(Of Solid)

        For Each geoObject As GeometryObject In eGeometryObjects

            Dim geoSolid As Solid = TryCast(geoObject, Solid)
            If geoSolid IsNot Nothing Then
                Yield geoSolid
            Else
                Dim geoInstance As GeometryInstance = TryCast(geoObject, GeometryInstance)

                If geoInstance IsNot Nothing Then

                    For Each S As Solid In GetSolids(geoInstance.GetInstanceGeometry())
                        Yield S
                    Next

                Else
                    Dim gelem As GeometryElement = TryCast(geoObject, GeometryElement)

                    If gelem IsNot Nothing Then
                        For Each s As Solid In GetSolids(gelem)
                            Yield s
                        Next
                    End If
                End If
            End If

        Next

    End Function

#End Region
#End Region

End Class
End Namespace
