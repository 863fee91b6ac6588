' Runs a Revit command in which the user picks a face, which must be planar, and outlines that
' face with model lines. When the picked element is a FamilyInstance whose geometry is unmodified,
' the code first looks for the face with the same Id among the planar faces of the instance
' geometry. It then outlines both the picked face and that matched face inside one transaction.
' The helpers flatten an element's geometry into solids, descending into nested geometry
' instances, and then into planar faces. The command is offered only when a project document, not
' a family document, is active.
Option Compare Text

Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection

<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdTestPickFace
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim uidoc As UIDocument = commandData.Application.ActiveUIDocument
        Dim doc As Document = uidoc.Document

        ' Make sure we have a faceRef before progressing
        Dim faceRef As Reference = uidoc.Selection.PickObject(ObjectType.Face)

        Dim selectedElement As Element = doc.GetElement(faceRef)
        Dim stableRep As String = faceRef.ConvertToStableRepresentation(doc)

        Dim grGeomObj As GeometryObject = selectedElement.GetGeometryObjectFromReference(faceRef)

        ' TryCast gives Nothing for curved faces, so the command returns Failed and Revit shows
        ' the message to the user.
        Dim grFace As PlanarFace = TryCast(grGeomObj, PlanarFace)
        If grFace Is Nothing Then
            message = "The selected face is not planar."
            Return Result.Failed
        End If
        Dim grOptions As New Options
        grOptions.ComputeReferences = True
        grOptions.DetailLevel = ViewDetailLevel.Fine
        grOptions.IncludeNonVisibleObjects = False
        ' This defaults to the picked face, so the second outline loop also runs for elements that
        ' are not family instances.
        Dim grFaceHost As PlanarFace = grFace
        ' This compares exact runtime types, so only elements whose type is exactly FamilyInstance
        ' enter the search.
        If selectedElement.GetType() Is GetType(FamilyInstance) Then
            Dim finst As FamilyInstance = CType(selectedElement, FamilyInstance)
            ' The instance-geometry search runs only when the instance still shares its symbol
            ' geometry (HasModifiedGeometry is False).
            If (finst IsNot Nothing) And Not finst.HasModifiedGeometry Then
                Dim instanceGeomTransform As Transform = Me.GetInstanceTransform(doc.GetElement(faceRef), grOptions)
                grFaceHost = FindPlanarFaceMatching(doc.GetElement(faceRef), grFace, grFace.Id, instanceGeomTransform)
            End If
        End If

        ' Both outlines are drawn in a single transaction. If an exception escapes before Commit,
        ' disposing the transaction rolls back every curve already created.
        Using UIdbTr As New Transaction(doc, "create model line")
            UIdbTr.Start()
            For Each CL In grFace.GetEdgesAsCurveLoops
                For Each curve In CL
                    CreateModelCurve(curve, grFace.FaceNormal, doc)
                Next
            Next
            ' This evaluates the point at the midpoint of the face's UV box.
            Dim orFace = GetCenterFace(grFace)
            For Each CL In grFaceHost.GetEdgesAsCurveLoops
                For Each curve In CL
                    CreateModelCurve(curve, grFaceHost.FaceNormal, doc)
                Next
            Next
            Dim orFaceHost = GetCenterFace(grFaceHost)
            UIdbTr.Commit()
        End Using

        Return Result.Succeeded

    End Function


    ''' <summary>
    ''' Only Line edges are drawn, and arcs and other curves are skipped. Each line gets its own
    ''' sketch plane through its start point with the face normal, so the line lies in that plane.
    ''' </summary>
    Private Sub CreateModelCurve(ByVal eCurve As Curve, ByVal normal As XYZ, ByVal doc As Document)
        If TypeOf eCurve Is Line Then
            Dim SPoint As XYZ = eCurve.GetEndPoint(0)

            ' create plane using normal and origin point
            Dim facePlane As Plane = Plane.CreateByNormalAndOrigin(normal, SPoint)

            ' create sketchplane using the plane
            Dim newSketchPlane As SketchPlane = SketchPlane.Create(doc, facePlane)

            doc.Create.NewModelCurve(eCurve, newSketchPlane)
        End If
    End Sub

    ''' <summary>
    ''' Returns False when no document is open or when the active document is a family document.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument()
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the first structural framing type whose Name equals "TestFamily", compared
    ''' case-insensitively because of Option Compare Text. G0(0) throws if no type matches, and the
    ''' symbol is activated if it is inactive.
    ''' </summary>
    Private Function GetTestFamilySymbol(ByVal D As Document) As FamilySymbol
        Dim Tcollect As New FilteredElementCollector(D)
        Dim ElemFilter As New ElementCategoryFilter(BuiltInCategory.OST_StructuralFraming)
        Dim Elems As List(Of Element) = Tcollect.WherePasses(ElemFilter).WhereElementIsElementType.ToElements
        Dim G0 = From x As Element In Elems Where x.Name = "TestFamily" Select x
        Dim Fam As FamilySymbol = CType(G0(0), FamilySymbol)
        If Fam.IsActive = False Then
            Fam.Activate()
        End If

        Return Fam

    End Function

    ''' <summary>
    ''' The cast throws for elements that are not Instance objects, and the Options argument is not
    ''' read.
    ''' </summary>
    Private Function GetInstanceTransform(ByVal El As Element, ByVal Options As Options) As Transform
        Dim Inst As Instance = CType(El, Instance)

        Return Inst.GetTransform

    End Function

    ''' <summary>
    ''' Flattens the faces of every solid, keeping only faces whose exact type is PlanarFace.
    ''' </summary>
    Private Function GetPlanarFacesFromElement(ByVal El As Element, ByVal options As Options, ByVal InstGeom As Boolean) As List(Of PlanarFace)
        Dim SolidList As List(Of Solid) = Me.GetSolidsFromElement(El, options, InstGeom)
        Dim Joinlist = From sl As Solid In SolidList, slf As Face In sl.Faces
        Dim planes = From a In Joinlist Where a.slf.GetType Is GetType(PlanarFace) Select a.slf
        Return planes.Cast(Of PlanarFace).ToList
    End Function

    Private Function GetSolidsFromElement(ByVal El As Element, ByVal options As Options, ByVal InstGeom As Boolean) As List(Of Solid)
        Dim Geomel As GeometryElement = El.get_Geometry(options)
        Return Me.GetSolids(Geomel, InstGeom)

    End Function

    ''' <summary>
    ''' Collects the solids directly in geomElem, then recurses into each GeometryInstance. instGeom
    ''' chooses instance geometry (in model coordinates) or symbol geometry for the first level
    ''' only, because deeper levels always pass False.
    ''' </summary>
    Private Function GetSolids(ByVal geomElem As GeometryElement, ByVal instGeom As Boolean) As List(Of Solid)
        Dim SolidsList = From J As GeometryObject In geomElem Where J.GetType Is GetType(Solid) Select J, S = CType(J, Solid)
        Dim GeomObjList = From J As GeometryObject In geomElem Where J.GetType Is GetType(GeometryInstance) Select J, GI = CType(J, GeometryInstance)

        Dim SolidSGeoInst As IEnumerable(Of GeometryInstance) = (From M In GeomObjList Select M.GI)

        Dim Solids = (From n In SolidsList Select n.S)
        Dim Solidres = Solids.ToList

        For Each Inst In SolidSGeoInst
            Dim geomElemto As GeometryElement = Nothing
            If instGeom Then
                geomElemto = Inst.GetInstanceGeometry()
            Else
                geomElemto = Inst.GetSymbolGeometry
            End If

            Dim SolidsList2 As List(Of Solid) = Me.GetSolids(geomElemto, instGeom:=False)

            If SolidsList2.Count > 0 Then
                Solidres.AddRange(SolidsList2)
            End If

        Next

        Return Solidres


    End Function

    ''' <summary>
    ''' Matches purely by face Id against the instance-geometry planar faces. Find returns Nothing
    ''' when no face has that Id.
    ''' </summary>
    Private Function FindPlanarFaceMatching(ByVal Elem As Element, ByVal SymbolFace As PlanarFace, ByVal IdFaceToSearch As Integer, ByVal transform As Transform) As PlanarFace
        Dim options As New Options
        options.ComputeReferences = True
        options.DetailLevel = ViewDetailLevel.Fine
        options.IncludeNonVisibleObjects = False

        Dim planesfaces As List(Of PlanarFace) = Me.GetPlanarFacesFromElement(Elem, options, True)
        Dim pr As Reference = CType(SymbolFace, Face).Reference
        Return planesfaces.Find(Function(Y) Y.Id = IdFaceToSearch)

    End Function
    ''' <summary>
    ''' Example: a UV box from (0,0) to (4,2) gives the midpoint (2,1), which Evaluate maps to a
    ''' model-space XYZ. On a non-rectangular face, this point can fall outside the face's trimmed
    ''' boundary.
    ''' </summary>
    Private Function GetCenterFace(ByVal iFace As Face) As XYZ

        Dim RightUv As UV = (iFace.GetBoundingBox.Max + iFace.GetBoundingBox.Min) / 2

        Dim firstUV_Face As XYZ = iFace.Evaluate(RightUv)

        iFace.ComputeDerivatives(RightUv)

        ' The cast throws unless iFace is a PlanarFace, and both callers pass planar faces.
        Dim PlaneFace As PlanarFace = CType(iFace, PlanarFace)
        Dim FirstOriginFace As XYZ = PlaneFace.Origin
        Return firstUV_Face
    End Function
    ''' <summary>
    ''' Splits the string on colons and returns part 1 when there are exactly three parts, otherwise
    ''' part 4. For example, "A:7:B" gives 7. CInt throws on non-numeric text, and fewer than five
    ''' parts (other than three) raise an index error.
    ''' </summary>
    Private Function GetFaceId(ByVal StableRepresentation As String) As Integer
        Dim right As String() = StableRepresentation.Split(New Char() {":"c})
        If right.Length = 3 Then
            Return CInt(right(1))
        Else
            Return CInt(right(4))
        End If

    End Function


End Class
