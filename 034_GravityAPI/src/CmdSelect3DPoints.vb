' Lets the user pick a planar face and turns it into a temporary work plane in the active view. It
' then asks for a point on that plane and reports the point's X, Y and Z in a dialog. Execute
' delegates to SetWorkPlaneAndPickObject, which hands the point back through a ByRef argument and
' signals success by whether that point was set. The sketch plane exists only inside a transaction
' that is rolled back after the pick, so the document keeps no trace of it. The command is offered
' only when a document is active.
Imports Autodesk.Revit
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection

<Transaction(TransactionMode.Manual)> Public Class CmdSelect3DPoints
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim cApp As Application = uiApp.Application
        Dim cDoc As Document = uiDoc.Document
        Dim point As XYZ = XYZ.Zero


        ' False means the element wasn't found, the face wasn't planar, or the point pick was
        ' escaped, and each of these ends as Failed.
        If SetWorkPlaneAndPickObject(uiDoc, point) Then
            TaskDialog.Show("Point 3D sélectionné ", " Point 3D sélectionné sur le plan défini par la face sélectionnée: X: " & point.X.ToString() & ", Y: " & point.Y.ToString() & ", Z: " & point.Z.ToString())
        Else
            message = "La sélection du point 3D a échoué"
            Return Result.Failed
        End If

        Return Result.Succeeded
    End Function

    Public Function SetWorkPlaneAndPickObject(ByVal uidoc As UIDocument, <System.Runtime.InteropServices.Out()> ByRef point_in_3d As XYZ) As Boolean
        ' The point is cleared first, so every early exit below yields False through the final
        ' Nothing test.
        point_in_3d = Nothing
        Dim doc As Document = uidoc.Document
        ' An escape here raises OperationCanceledException, which this method doesn't catch, so it
        ' leaves through Execute.
        Dim reference As Reference = uidoc.Selection.PickObject(ObjectType.Face, "Veuillez sélectionner une face plane pour définir le plan de travail")

        Dim ConstructionElement As Element = doc.GetElement(reference.ElementId)
        If ConstructionElement IsNot Nothing Then
            ' Get the selected plane
            Dim selectedPlanarFace As PlanarFace = TryCast(ConstructionElement.GetGeometryObjectFromReference(reference), PlanarFace)

            ' Get the translation part of the transformation if there is one
            Dim geom As GeometryElement = ConstructionElement.Geometry(New Options())
            Dim geomTransform As Transform = Nothing

            ' If the element's geometry holds several GeometryInstance objects, the transform of
            ' the last one is kept. With none, geomTransform stays Nothing.
            For Each o As GeometryObject In geom
                Dim inst As GeometryInstance = TryCast(o, GeometryInstance)

                If inst IsNot Nothing Then
                    geomTransform = inst.Transform
                End If
            Next

            ' Create the plane with the face geometry
            If selectedPlanarFace IsNot Nothing Then
                Dim plane As Plane = Nothing

                ' When an instance transform was found, both the face normal and the face origin
                ' are mapped through it. Otherwise the face values are used unchanged.
                If geomTransform IsNot Nothing Then
                    plane = Plane.CreateByNormalAndOrigin(geomTransform.OfVector(selectedPlanarFace.FaceNormal), geomTransform.OfPoint(selectedPlanarFace.Origin))
                Else
                    plane = Plane.CreateByNormalAndOrigin(selectedPlanarFace.FaceNormal, selectedPlanarFace.Origin)
                End If


                Dim trans_tempoaire As New Transaction(doc)
                trans_tempoaire.Start("Plan de travail défini temporairement pour choisir un point en 3D")


                ' PickPoint works on the view's active work plane, so the new sketch plane is set
                ' there first to make the picked position lie on the face's plane.
                Dim sketchPlane As SketchPlane = SketchPlane.Create(doc, plane)
                uidoc.ActiveView.SketchPlane = sketchPlane
                uidoc.ActiveView.ShowActiveWorkPlane()
                ' Now that the plane is defined, prompt user to pick point in 3d
                Try
                    ' Prompt to pick point on plane
                    point_in_3d = uidoc.Selection.PickPoint("Veuillez choisir un point dans le plan défini par la face sélectionnée")

                Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
                    ' Do nothing on escape
                End Try

                ' Rolling back removes the sketch plane and the view change. point_in_3d keeps the
                ' picked coordinates because it is a plain value, not part of the document.
                trans_tempoaire.RollBack()
            End If
        End If
        Return point_in_3d IsNot Nothing
    End Function

    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' Requires an active UI document, since Execute reads its selection and view.
        Return applicationData.ActiveUIDocument IsNot Nothing
    End Function

End Class
