' Counts the family instances whose geometry intersects the first solid of a picked element and
' reports the count with the element's category and id. The solid is taken from geometry computed
' for the first 3D view. When the pick is a pipe, a ray is also cast from the pipe's start along
' its axis in that view. The hits nearer than the pipe's length are then scanned for family
' instances.
Imports System
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.ApplicationServices
Imports Gravity.API.Common

<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdFindIntersection
	Implements IExternalCommand

	Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute
		Dim uiApp As UIApplication = CommandData.Application
		Dim uidoc As Autodesk.Revit.UI.UIDocument = uiApp.ActiveUIDocument
		Dim app As Application = uiApp.Application
		Dim doc As Document = uidoc.Document
		Dim selObject As Reference
		Dim pickedElement As Element


		' OperationCanceledException from Escape is not caught here, so it leaves Execute.
		selObject = uidoc.Selection.PickObject(ObjectType.Element, "Sélectionner l'élément dont l'intersection avec toutes les instances de la famille sera vérifiée")
		pickedElement = doc.GetElement(selObject)

		'Get 3dView
		Dim view3d As View3D = CsViewUtils.GetFirstView3D(doc)
		' Setting View returns the geometry as that 3D view shows it, and hidden objects are
		' included.
		Dim opt As New Options With {
			.ComputeReferences = True,
			.IncludeNonVisibleObjects = True,
			.View = view3d
		}
		Dim geomElem As GeometryElement = pickedElement.get_Geometry(opt)
		Dim pickedSolid As Solid = Nothing
		' Only the first Solid is used; geometry nested inside a GeometryInstance is looked at
		' when the object itself is not a Solid.
		For Each geomObj As GeometryObject In geomElem
			pickedSolid = TryCast(geomObj, Solid)
			' If a top-level object is not a Solid but is a GeometryInstance, its instance
			' geometry is searched for the first Solid instead.
			If pickedSolid Is Nothing AndAlso TypeOf geomObj Is GeometryInstance Then
				For Each instObj As GeometryObject In DirectCast(geomObj, GeometryInstance).GetInstanceGeometry()
					pickedSolid = TryCast(instObj, Solid)
					If Not pickedSolid Is Nothing Then Exit For
				Next
			End If
			If Not pickedSolid Is Nothing Then Exit For
		Next

		Dim collector As New FilteredElementCollector(doc)
		collector.OfClass(GetType(FamilyInstance))
		collector.WherePasses(New ElementIntersectsSolidFilter(pickedSolid))

		' The Count extension enumerates the collector, so the intersection filter runs at this
		' point.
		Dim msgDlg As String = collector.Count.ToString & " les instances de la famille se croisent avec l'élément sélectionné (" & pickedElement.Category.Name & " id:" & pickedElement.Id.ToString & ")"
		Call TaskDialog.Show("Revit", msgDlg)


		If TypeOf pickedElement Is Pipe Then
			Dim el As Element = TryCast(pickedElement, Pipe)
			Dim clbcurve As Curve = el.GetCurve()
			Dim boundLine As Curve = Line.CreateBound(clbcurve.GetEndPoint(0), clbcurve.GetEndPoint(1))
			Dim vStart As XYZ = clbcurve.GetEndPoint(0)
			Dim vEnd As XYZ = clbcurve.GetEndPoint(1)
			' The direction is left unnormalised, so its length equals dLength. For example, a
			' start of (0,0,0) and an end of (10,0,0) give v = (10,0,0) and dLength = 10.
			Dim vDiv As XYZ = vEnd - vStart
			Dim v As XYZ = vDiv
			Dim dLength As Double = vStart.DistanceTo(vEnd)
			Call FindClampByDirection(doc, vStart, v, dLength, view3d)
		End If


		Return Result.Succeeded

	End Function


	''' <summary>
	''' A ReferenceIntersector built from a view alone returns every element reference that the ray
	''' meets in that 3D view.
	''' </summary>
	Private Sub FindClampByDirection(doc As Document, rayStart As XYZ, rayDirection As XYZ, within As Double, View As View3D)
		Dim references As IList(Of ReferenceWithContext) =
		New ReferenceIntersector(View).
		Find(rayStart, rayDirection)
		FindClampWithin(doc, references, within)
	End Sub


	''' <summary>
	''' Only hits whose Proximity, the distance from the ray origin, is below the pipe length are
	''' kept. With a length of 10, a hit at 9.5 is examined and one at 12 is skipped. For
	''' FamilyInstance hits, the id is read into sId.
	''' </summary>
	Private Sub FindClampWithin(doc As Document, references As IList(Of ReferenceWithContext), proximity As Double)
		For Each rwc As ReferenceWithContext In references
			If rwc.Proximity < proximity Then
				Dim hitElement As Element = doc.GetElement(rwc.GetReference)
				If TypeOf hitElement Is FamilyInstance Then
					Dim sId As ElementId = hitElement.Id
				End If
			End If
		Next
	End Sub

End Class
