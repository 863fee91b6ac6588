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
		Dim f1 As Element


		' Pressing Esc here raises OperationCanceledException, which is not caught, so the command
		' ends without the count dialog.
		selObject = uidoc.Selection.PickObject(ObjectType.Element, "Sélectionner l'élément dont l'intersection avec toutes les instances de la famille sera vérifiée")
		f1 = doc.GetElement(selObject)

		'Get 3dView
		Dim view3d As View3D = CsViewUtils.GetFirstView3D(doc)
		' Geometry is read as it appears in the first 3D view, with references computed and
		' invisible objects included.
		Dim opt As New Options With {
			.ComputeReferences = True,
			.IncludeNonVisibleObjects = True,
			.View = view3d
		}
		Dim geomElem As GeometryElement = f1.get_Geometry(opt)
		Dim soptCle As Solid = Nothing
		' Only the first Solid is used; geometry nested inside a GeometryInstance is looked at
		' when the object itself is not a Solid.
		For Each geomObj As GeometryObject In geomElem
			soptCle = TryCast(geomObj, Solid)
			If soptCle Is Nothing AndAlso TypeOf geomObj Is GeometryInstance Then
				For Each instObj As GeometryObject In DirectCast(geomObj, GeometryInstance).GetInstanceGeometry()
					soptCle = TryCast(instObj, Solid)
					If Not soptCle Is Nothing Then Exit For
				Next
			End If
			If Not soptCle Is Nothing Then Exit For
		Next

		Dim collector As New FilteredElementCollector(doc)
		collector.OfClass(GetType(FamilyInstance))
		' If the picked element is itself a family instance, it intersects its own solid and may
		' be included in the count.
		collector.WherePasses(New ElementIntersectsSolidFilter(soptCle))

		Dim msgDlg As String = collector.Count.ToString & " les instances de la famille se croisent avec l'élément sélectionné (" & f1.Category.Name & " id:" & f1.Id.ToString & ")"
		Call TaskDialog.Show("Revit", msgDlg)


		If TypeOf f1 Is Pipe Then
			Dim el As Element = TryCast(f1, Pipe)
			Dim clbcurve As Curve = el.GetCurve()
			Dim boundLine As Curve = Line.CreateBound(clbcurve.GetEndPoint(0), clbcurve.GetEndPoint(1))
			Dim vStart As XYZ = clbcurve.GetEndPoint(0)
			Dim vEnd As XYZ = clbcurve.GetEndPoint(1)
			' The direction is left unnormalised, and the pipe length limits which hits are kept.
			' For example, ends (0,0,0) and (10,0,0) give direction (10,0,0) and a 10-foot limit.
			Dim vDiv As XYZ = vEnd - vStart
			Dim v As XYZ = vDiv
			Dim dLength As Double = vStart.DistanceTo(vEnd)
			Call FindClampByDirection(doc, vStart, v, dLength, view3d)
		End If


		Return Result.Succeeded

	End Function


	Private Sub FindClampByDirection(doc As Document, rayStart As XYZ, rayDirection As XYZ, within As Double, View As View3D)
		Dim references As IList(Of ReferenceWithContext) =
		New ReferenceIntersector(View).
		Find(rayStart, rayDirection)
		FindClampWithin(doc, references, within)
	End Sub


	Private Sub FindClampWithin(doc As Document, references As IList(Of ReferenceWithContext), proximity As Double)
		For Each rwc As ReferenceWithContext In references
			' The comparison is strict, so a hit exactly at the far end of the pipe is not kept.
			If rwc.Proximity < proximity Then
				Dim f1 As Element = doc.GetElement(rwc.GetReference)
				If TypeOf f1 Is FamilyInstance Then
					Dim sId As ElementId = f1.Id
				End If
			End If
		Next
	End Sub

End Class
