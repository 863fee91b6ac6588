' Collects faces and edge-derived line segments from Revit geometry and uses them to test overlap,
' gather solids and planar faces, and find the face a clamp family instance points at by casting a
' ray in a 3D view. The GetAllFaces and GetAllCurves overload families recurse through
' GeometryElement containers into Solid faces and edges, and IsOverlapped feeds their results into
' face-curve intersection tests. GetSolidsFromElement and GetSolids unpack geometry instances for
' GetPlanarFacesFromElement, and GetFaceReferenceClamp relies on IsSelf and GetFaceRepresentation.
' Option Compare Text makes string "=" comparisons here case-insensitive.
Option Compare Text

#Region "Namespaces"
Imports System
Imports System.Collections.Generic
Imports System.Linq

Imports Autodesk.Revit
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB.Visual
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.DB.Architecture
Imports Autodesk.Revit.DB.Analysis
Imports Autodesk.Revit.DB.ExtensibleStorage
#End Region

Public Class CsSolidAndFaceUtils
    ''' <summary>
    ''' Gathers every face of geometryA and every edge segment of geometryB, then returns True on
    ''' the first face-curve pair whose Intersect result is Overlap; if either side yields nothing,
    ''' the loops never run and the result is False.
    ''' </summary>
    Public Shared Function IsOverlapped(ByVal geometryA As GeometryObject,
                                        ByVal geometryB As GeometryObject) As Boolean

        Dim listFaceA As New List(Of Face)
        Dim listeCurvesB As New List(Of Curve)

        CsSolidAndFaceUtils.GetAllFaces(geometryA, listFaceA)
        CsSolidAndFaceUtils.GetAllCurves(geometryB, listeCurvesB)

        For Each face As Face In listFaceA
            For Each curve As Curve In listeCurvesB
                If face.Intersect(curve) = SetComparisonResult.Overlap Then
                    Return True
                End If
            Next
        Next

        Return False
    End Function

    ''' <summary>
    ''' Returns Nothing when the element has no geometry, otherwise a list that may be empty. Faces
    ''' come from top-level solids and from solids inside each instance's SymbolGeometry, which is
    ''' in the symbol's own coordinates rather than transformed to the instance's placement.
    ''' </summary>
    Public Shared Function GetListFaces(ByVal eElement As Element) As List(Of Face)
        ' ComputeReferences is set so the returned faces carry references usable for dimensioning
        ' or ray hits.
        Dim eOptions As New Options With {.ComputeReferences = True}
        Dim eListOfFaces As New List(Of Face)
        Dim eGeometryElement As GeometryElement = eElement.Geometry(eOptions)

        If eGeometryElement Is Nothing Then
            Return Nothing
        End If

        Dim eGeometry As GeometryObject
        Dim eSolid As Solid
        Dim eInstance As GeometryInstance

        For Each eGeometry In eGeometryElement

            eSolid = TryCast(eGeometry, Solid)

            If eSolid IsNot Nothing Then
                For Each face As Face In eSolid.Faces
                    eListOfFaces.Add(face)
                Next
            End If

            eInstance = TryCast(eGeometry, GeometryInstance)
            If eInstance IsNot Nothing Then

                For Each geoObj As GeometryObject In eInstance.SymbolGeometry

                    eSolid = TryCast(geoObj, Solid)

                    If eSolid IsNot Nothing Then
                        For Each face As Face In eSolid.Faces
                            eListOfFaces.Add(face)
                        Next
                    End If
                Next
            End If

        Next

        Return eListOfFaces
    End Function

    ''' <summary>
    ''' Returns only the Faces of the first top-level Solid and stops there; instance geometry is
    ''' not searched. With no Solid, or an empty geometry element, the result is Nothing.
    ''' </summary>
    Public Shared Function GetArrayFaces(ByVal eElement As Element) As FaceArray
        Dim eOptions As New Options With {.ComputeReferences = True}
        Dim eListOfFaces As New List(Of Face)
        Dim eArrayFace As FaceArray

        Dim eGeometryElement As GeometryElement = eElement.Geometry(eOptions)

        If eGeometryElement Is Nothing Then
            Return Nothing
        End If

        For Each pGeometryObject As GeometryObject In eGeometryElement

            Dim eSolid As Solid = TryCast(pGeometryObject, Solid)
            If eSolid IsNot Nothing Then
                eArrayFace = eSolid.Faces()
                Exit For
            Else
                ' Non-solid entries before the first Solid reset the result, so it stays Nothing
                ' until a Solid is reached.
                eArrayFace = Nothing
            End If
        Next

        Return eArrayFace
    End Function

    ''' <summary>
    ''' Appends faces from all elements into one shared FaceArray, including solids nested in
    ''' instance symbol geometry; elements without geometry are skipped rather than making the
    ''' result Nothing as in GetListFaces.
    ''' </summary>
    Public Shared Function GetFaces(ByVal elements As ICollection(Of Element)) As FaceArray
        Dim faces As New FaceArray

        Dim opt As Options = New Options()

        opt.ComputeReferences = True

        For Each element As Element In elements

            Dim geomElem As GeometryElement = element.Geometry(opt)

            If geomElem IsNot Nothing Then
                For Each geomObj As GeometryObject In geomElem

                    Dim solid As Solid = TryCast(geomObj, Solid)

                    If solid IsNot Nothing Then

                        For Each face As Face In solid.Faces
                            faces.Append(face)
                        Next face

                    End If

                    Dim geomInst As GeometryInstance = TryCast(geomObj, GeometryInstance)

                    If geomInst IsNot Nothing Then
                        For Each inst As GeometryObject In geomInst.SymbolGeometry

                            Dim instSolid As Solid = TryCast(inst, Solid)

                            If instSolid IsNot Nothing Then

                                For Each face As Face In instSolid.Faces
                                    faces.Append(face)
                                Next face

                            End If
                        Next inst
                    End If
                Next geomObj
            End If
        Next element

        Return faces
    End Function


    ''' <summary>
    ''' Dispatches on the runtime type: a GeometryElement is walked item by item, a Solid
    ''' contributes its faces, and any other object, such as a GeometryInstance or a curve, adds
    ''' nothing.
    ''' </summary>
    Public Shared Sub GetAllFaces(ByVal geometry As GeometryObject,
                                          ByVal faces As List(Of Face))

        If TypeOf geometry Is GeometryElement Then
            ' TryCast gives the static type GeometryElement, so this binds to the GeometryElement
            ' overload instead of recursing into this one.
            GetAllFaces(TryCast(geometry, GeometryElement), faces)
            Exit Sub
        ElseIf TypeOf geometry Is Solid Then
            GetAllFaces(TryCast(geometry, Solid), faces)
        End If

    End Sub

    ''' <summary>
    ''' Appends to the caller's list, so repeated calls accumulate faces rather than replacing them.
    ''' </summary>
    Public Shared Sub GetAllFaces(ByVal geoElement As GeometryElement, ByVal faces As List(Of Face))
        For Each geomObj As GeometryObject In geoElement
            GetAllFaces(geomObj, faces)
        Next
    End Sub

    Public Shared Sub GetAllFaces(ByVal solid As Solid, ByVal faces As List(Of Face))
        For Each face As Face In solid.Faces
            faces.Add(face)
        Next face
    End Sub

    ''' <summary>
    ''' Same dispatch as GetAllFaces: GeometryElement items are recursed into and solids are split
    ''' into faces, while other geometry types contribute no curves.
    ''' </summary>
    Public Shared Sub GetAllCurves(ByVal geometry As GeometryObject,
                                     ByVal curves As List(Of Curve))
        If TypeOf geometry Is GeometryElement Then
            GetAllCurves(TryCast(geometry, GeometryElement), curves)
            Exit Sub
        ElseIf TypeOf geometry Is Solid Then
            GetAllCurves(TryCast(geometry, Solid), curves)
        End If
    End Sub

    Public Shared Sub GetAllCurves(ByVal geoElement As GeometryElement,
                                      ByVal curves As List(Of Curve))
        For Each geomObj As GeometryObject In geoElement
            GetAllCurves(geomObj, curves)
        Next
    End Sub

    Public Shared Sub GetAllCurves(ByVal solid As Solid,
                                      ByVal curves As List(Of Curve))

        For Each face As Face In solid.Faces
            GetAllCurves(face, curves)
        Next face
    End Sub

    ''' <summary>
    ''' Each edge is tessellated into points and consecutive points become bound lines, so an edge
    ''' tessellated into 5 points yields 4 segments and a straight edge with 2 points yields 1.
    ''' </summary>
    Public Shared Sub GetAllCurves(ByVal face As Face,
                                      ByVal curves As List(Of Curve))

        For Each edgeArray As EdgeArray In face.EdgeLoops
            For Each edge As Edge In edgeArray
                Dim verts As List(Of XYZ) = TryCast(edge.Tessellate(), List(Of XYZ))
                For i As Integer = 0 To verts.Count - 2
                    Dim v1 As XYZ = verts(i)
                    Dim v2 As XYZ = verts(i + 1)
                    Dim line As Line = Line.CreateBound(v1, v2)
                    curves.Add(line)
                Next
            Next edge
        Next edgeArray
    End Sub

    ''' <summary>
    ''' Casts a ray from the clamp origin along its negated local Z axis in the first non-template
    ''' 3D view and returns the nearest face reference, or Nothing. Proximity and sDistance are
    ''' written only when a face is found, and Intersection only in the fallback branch; otherwise
    ''' the ByRef arguments keep their incoming values.
    ''' </summary>
    Public Shared Function GetFaceReferenceClamp(ByVal doc As Document,
                                           ByVal Clamp As FamilyInstance,
                                                 ByVal MaxProximity As Double,
                                                 ByRef Proximity As Double,
                                                 ByRef sDistance As Double,
                                                 ByRef Intersection As XYZ) As Autodesk.Revit.DB.Reference
        Dim f3D As FilteredElementCollector = New FilteredElementCollector(doc)

        ' First throws if the document has no non-template 3D view, since ReferenceIntersector
        ' needs a View3D to cast in.
        Dim first3DView As View3D = f3D.OfClass(GetType(View3D)).Cast(Of View3D)() _
            .First(Function(v3) v3.IsTemplate = False)

        Dim valueFaceResult As Reference = Nothing
        Dim valueFace As ReferenceWithContext = Nothing
        Dim valueSelfClampId As ElementId

        Dim clampTransform As Transform = Clamp.GetTransform()
        ' A clamp whose BasisZ is (0,0,1) casts along (0,0,-1), straight down from its origin.
        Dim clampDirection As XYZ = clampTransform.BasisZ.Normalize().Negate()
        valueSelfClampId = Clamp.Id

        Dim clampOrigin As XYZ = clampTransform.Origin
        Dim elementCategoryFilter As ElementFilter = New ElementCategoryFilter(CType(-2001350, Autodesk.Revit.DB.BuiltInCategory))

        Dim referenceIntersectorList = New ReferenceIntersector(elementCategoryFilter, FindReferenceTarget.Face, first3DView).Find(clampOrigin, clampDirection).ToList()
        Dim eElement As Element
        Dim sbdEmpty As Boolean
        Dim sbdReference As String

        For Each referenceWithContexts As ReferenceWithContext In referenceIntersectorList
            valueFaceResult = referenceWithContexts.GetReference()
            eElement = doc.GetElement(valueFaceResult.ElementId)
        Next

        eElement = Nothing

        ' Each ray hit maps to its Proximity, the distance from the ray origin in internal feet,
        ' so the closest hit can be picked by ordering on the value.
        Dim elementsAndProximity As Dictionary(Of ReferenceWithContext, Double) = New Dictionary(Of ReferenceWithContext, Double)()

        For Each referenceWithContexts As ReferenceWithContext In referenceIntersectorList
            valueFaceResult = referenceWithContexts.GetReference()
            eElement = doc.GetElement(valueFaceResult.ElementId)

            ' Hits on the clamp's own nested sub-components are left out so the ray does not stop
            ' on parts of the clamp itself.
            If Not IsSelf(Clamp, eElement) Then
                elementsAndProximity.Add(referenceWithContexts, referenceWithContexts.Proximity)

            End If
        Next

        ' Cleared so that, when no qualifying hit exists, the check below takes the fallback
        ' search.
        eElement = Nothing

        If elementsAndProximity.Count > 0 Then
            valueFace = elementsAndProximity.OrderBy(Function(kvp) kvp.Value).First().Key

            valueFaceResult = valueFace.GetReference()
            sbdReference = GetFaceRepresentation(doc, valueFaceResult)
            eElement = doc.GetElement(valueFaceResult.ElementId)
            sbdEmpty = sbdReference Is Nothing
            Proximity = valueFace.Proximity
            ' The distance passed to FeetToCentimeter with argument 2 is what callers receive as
            ' sDistance.
            sDistance = Proximity.FeetToCentimeter(2)
        End If

        ' Fallback: searches two other categories for the single nearest face and accepts it only
        ' when closer than MaxProximity, which is converted with CentimeterToFeet before comparing
        ' with the feet-based Proximity.
        If eElement Is Nothing Then
            valueFaceResult = Nothing
            Dim listCatIntersect = New List(Of BuiltInCategory) From
                    {
                        CType(-2000032, Autodesk.Revit.DB.BuiltInCategory),
                         CType(-2000011, Autodesk.Revit.DB.BuiltInCategory)
                    }
            Dim elementUltimateParentMulticategoryFilter As ElementFilter = New ElementMulticategoryFilter(listCatIntersect)
            valueFace = New ReferenceIntersector(elementUltimateParentMulticategoryFilter, FindReferenceTarget.Face, first3DView).FindNearest(clampOrigin, clampDirection)


            If valueFace IsNot Nothing Then
                If valueFace.Proximity < MaxProximity.CentimeterToFeet() Then
                    valueFaceResult = valueFace.GetReference()
                    eElement = doc.GetElement(valueFaceResult.ElementId)
                    Intersection = valueFaceResult.GlobalPoint
                    Proximity = valueFace.Proximity
                    sDistance = (Proximity).FeetToCentimeter()
                End If
            End If
        End If

        Return valueFaceResult
    End Function

    ''' <summary>
    ''' Returns True only when rElement is one of the clamp's nested sub-component instances.
    ''' </summary>
    Private Shared Function IsSelf(ByVal Clamp As FamilyInstance, ByVal rElement As Element) As Boolean
        Dim isSubComponent As Boolean

        isSubComponent = Clamp.GetSubComponentIds.Contains(rElement.Id)

        Return isSubComponent
    End Function

    ''' <summary>
    ''' Shows one dialog listing the names of the nested instances with their count, then a second
    ''' dialog naming the parent instance when this instance is itself nested.
    ''' </summary>
    Private Shared Sub GetSubAndSuperComponents(ByVal familyInstance As FamilyInstance)

        Dim subComponentIds As ICollection(Of ElementId) = familyInstance.GetSubComponentIds()

        If subComponentIds Is Nothing Then
            ' This family instance has no subcomponent elements.
        Else

            Dim msg As String = ""
            Dim nestedFamilyInstance As FamilyInstance

            For Each subComponentId As ElementId In subComponentIds
                nestedFamilyInstance = TryCast(familyInstance.Document.GetElement(subComponentId), FamilyInstance)
                msg += nestedFamilyInstance.Name + vbLf
            Next

            TaskDialog.Show("Revit", "Subcomponent count = " + CStr(subComponentIds.Count) + Chr(10) + msg)
        End If

        ' Get the SuperComponent.

        Dim superComponent As FamilyInstance = TryCast(familyInstance.SuperComponent, FamilyInstance)
        If superComponent IsNot Nothing Then
            TaskDialog.Show("Revit", "SUPER component: " + superComponent.Name)
        End If

    End Sub

    ''' <summary>
    ''' The stable representation is a string form of the reference that
    ''' Reference.ParseFromStableRepresentation can turn back into a reference in the same document.
    ''' </summary>
    Public Shared Function GetFaceRepresentation(ByVal doc As Document, ByVal eReference As Reference) As String

        Dim val As String

        val = eReference.ConvertToStableRepresentation(doc)

        Return val

    End Function

    ''' <summary>
    ''' Picks the first structural framing type named TestFamily; under Option Compare Text the name
    ''' match ignores case. Activate modifies the document, so it needs an open transaction.
    ''' </summary>
    Private Shared Function GetTestFamilySymbol(ByVal D As Document) As FamilySymbol

        Dim FCol As New FilteredElementCollector(D)
        Dim framingTypes As List(Of Element) = FCol.WherePasses(New ElementCategoryFilter(BuiltInCategory.OST_StructuralFraming)) _
                                  .WhereElementIsElementType().ToElements

        Dim FSymbol As FamilySymbol = TryCast(framingTypes.Where(Function(x) x.Name = "TestFamily").Select(Function(x) x).ElementAtOrDefault(0), FamilySymbol)

        If FSymbol.IsActive = False Then
            FSymbol.Activate() '(it's always better to activate the FamilySymbol before using it.)
        End If

        Return FSymbol
    End Function

    ''' <summary>
    ''' The cast to Instance throws for elements that are not instances.
    ''' </summary>
    Public Shared Function GetInstanceTransform(ByVal El As Element, ByVal Options As Options) As Transform
        Return CType(El, Instance).GetTransform()
    End Function

    ''' <summary>
    ''' Flattens the faces of every gathered solid and keeps those whose runtime type is exactly
    ''' PlanarFace, so subclasses would be dropped by this exact type comparison.
    ''' </summary>
    Public Shared Function GetPlanarFacesFromElement(ByVal El As Element, ByVal options As Options, ByVal InstGeom As Boolean) As List(Of PlanarFace)
        Dim Solids = GetSolidsFromElement(El, options, InstGeom)
        Return Solids.SelectMany(Function(sl) sl.Faces.Cast(Of Face)(), Function(sl, slf) New With {sl, slf}).Where(Function(a) a.slf.GetType() = GetType(PlanarFace)).[Select](Function(a) a.slf).Cast(Of PlanarFace)().ToList()
    End Function

    Public Shared Function GetSolidsFromElement(ByVal El As Element, ByVal options As Options, ByVal InstGeom As Boolean) As List(Of Solid)
        Dim geom = El.Geometry(options)
        Return GetSolids(geom, InstGeom)
    End Function

    ''' <summary>
    ''' Keeps top-level objects whose type is exactly Solid, then recurses into each
    ''' GeometryInstance. instGeom picks transformed instance geometry or untransformed symbol
    ''' geometry for the first level only, because the recursive call always passes False.
    ''' </summary>
    Private Shared Function GetSolids(ByVal geomElem As GeometryElement, ByVal instGeom As Boolean) As List(Of Solid)
        Dim Solids = geomElem.Where(Function(J) J.GetType() = GetType(Solid)).[Select](Function(J) New With {.J = J, .S = DirectCast(J, Solid)}).[Select](Function(K) K.S).ToList()
        For Each GI As GeometryInstance In geomElem.Where(Function(J) J.GetType() = GetType(GeometryInstance)).[Select](Function(J) New With {.J = J, .GI = DirectCast(J, GeometryInstance)}).[Select](Function(K) K.GI)
            Dim iGeomElemSymbol As GeometryElement = Nothing

            If instGeom Then
                iGeomElemSymbol = GI.GetInstanceGeometry()
            Else
                iGeomElemSymbol = GI.GetSymbolGeometry()
            End If

            Dim lowerGeometry = GetSolids(iGeomElemSymbol, False)

            If lowerGeometry.Count > 0 Then
                Solids.AddRange(lowerGeometry)
            End If
        Next

        Return Solids
    End Function

    ''' <summary>
    ''' Matches a face from symbol geometry to one in the element's transformed instance geometry:
    ''' the symbol normal is moved by the transform, and the first planar face with exactly the same
    ''' area and a nearly equal normal is returned, or Nothing when none matches.
    ''' </summary>
    Private Shared Function FindPlanarFaceMatching(ByVal elem As Element, ByVal symbolFace As PlanarFace, ByVal transform As Transform) As PlanarFace
        Dim area = symbolFace.Area
        Dim normal = transform.OfVector(symbolFace.FaceNormal)
        Dim opt As New Options() With {.ComputeReferences = False, .DetailLevel = ViewDetailLevel.Fine, .IncludeNonVisibleObjects = False}
        Dim planarFaces = GetPlanarFacesFromElement(elem, opt, True)
        Return planarFaces.Find(Function(Y) Y.Area = area And Y.FaceNormal.IsAlmostEqualTo(normal))
    End Function

End Class
