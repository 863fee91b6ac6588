' Holds two commands that apply transforms to a picked family instance. CmdTestTransformRotation
' draws short model lines radiating from a point-based instance, rotating the instance's Y
' direction about its own Z axis. CmdTransformElement sets the instance's orientation twice
' through CsTransformUtils.SetTransform, building the second frame from the transform the first
' call returns. Each command refuses anything that is not a FamilyInstance and does its changes in
' a single transaction, rolling back and showing the exception text if anything throws.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common

<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdTestTransformRotation
    Implements IExternalCommand

    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim uiApp As UIApplication = CommandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
        Dim Doc As Document = uiDoc.Document
        Dim sel As Selection = uiDoc.Selection

        Dim eRef As Reference = uiDoc.Selection.PickObject(ObjectType.Element, "Sélectionnez un elément...")
        If eRef Is Nothing Then Return Result.Cancelled
        Dim e As FamilyInstance = TryCast(Doc.GetElement(eRef.ElementId), FamilyInstance)
        If e Is Nothing Then Return Result.Failed
        ' BasisY of the instance transform is the direction each drawn line starts from before
        ' rotation.
        Dim DirectionRayon As XYZ = e.GetTransform.BasisY
        ' Only a point-based instance has a LocationPoint; a line-based one is refused.
        If Not TypeOf e.Location Is LocationPoint Then Return Result.Failed
        Dim origin As XYZ = TryCast(e.Location, LocationPoint).Point

        Using T As New Transaction(Doc, "TestTransformRotation")
            Try
                T.Start()

                ' The angle runs 0, 45, … 360 degrees, which is nine passes; 0 and 360 give the
                ' same direction, so eight distinct directions are drawn and one line is drawn
                ' twice.
                Dim rotProgress As Double = 0
                Do
                    Dim rotateAngle As Double = CsConvertUnitUtils.ConvertDegreeToRadian(rotProgress)
                    ' The rotation turns about the instance's own Z axis through its location
                    ' point, so the fan lies in the instance's local XY plane rather than in the
                    ' world XY plane.
                    Dim transfo As Transform = Transform.CreateRotationAtPoint(e.GetTransform.BasisZ, rotateAngle, origin)
                    ' Each line has length 1 in internal units because the direction is normalized
                    ' before it is scaled and rotated.
                    Dim p1 As XYZ = transfo.OfPoint(origin + (1 * DirectionRayon.Normalize))
                    CsGeometrieUtils.CreateModelLine(Doc, origin, p1)
                    rotProgress += 45
                Loop While rotProgress <= 360
                T.Commit()
            Catch ex As Exception
                T.RollBack()
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                Return Result.Failed

            End Try
        End Using

        Return Result.Succeeded
    End Function

End Class

<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdTransformElement
    Implements IExternalCommand, IExternalCommandAvailability

    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim app As UIApplication = CommandData.Application
        Dim uidoc As UIDocument = app.ActiveUIDocument
        Dim rvtApp As Autodesk.Revit.ApplicationServices.Application = app.Application
        Dim doc As Document = uidoc.Document
        Dim refObj0 As Reference = uidoc.Selection.PickObject(ObjectType.Element, "Sélectionnez un Element...")
        If refObj0 Is Nothing Then Return Result.Cancelled
        Dim fi As FamilyInstance = TryCast(doc.GetElement(refObj0.ElementId), FamilyInstance)
        If fi Is Nothing Then Return Result.Failed

        Using tx As New Transaction(doc, "Transform Element")
            Try
                tx.Start()

                ' myTrans and trans each start as identity transforms, and trans is not changed
                ' afterwards.
                Dim myTrans As Transform = Transform.Identity
                Dim trans As Transform = Transform.Identity

                ' X = (0,-1,0), Y = (0,0,-1) and Z = (1,0,0) form a right-handed frame, because X
                ' × Y equals Z.
                myTrans.BasisX = New XYZ(0, -1, 0)
                myTrans.BasisY = New XYZ(0, 0, -1)
                myTrans.BasisZ = New XYZ(1, 0, 0)
                myTrans.Origin = New XYZ(0, 0, 0)

                ' newTrans is the transform that SetTransform returns, and its BasisZ anchors the
                ' second frame built below.
                Dim newTrans As Transform = CsTransformUtils.SetTransform(doc, fi, myTrans)

                myTrans = Transform.Identity
                Dim startPt As XYZ = New XYZ(0, 0, 0)
                ' (10,0,10) normalized is about (0.707, 0, 0.707), a direction 45 degrees between
                ' world X and world Z.
                Dim dirZ As XYZ = (New XYZ(10, 0, 10) - startPt).Normalize
                ' dirY has unit length only when newTrans.BasisZ is perpendicular to dirZ, and it
                ' is zero when the two are parallel; dirX = dirY × dirZ then completes a
                ' right-handed frame.
                Dim dirY As XYZ = newTrans.BasisZ.CrossProduct(dirZ)
                Dim dirX As XYZ = dirY.CrossProduct(dirZ)

                myTrans.BasisX = dirX
                myTrans.BasisY = dirY
                myTrans.BasisZ = dirZ

                ' The product applies the new local frame first and then newTrans, so the frame is
                ' expressed relative to the instance's current orientation; myTrans's origin stays
                ' zero, so the origin comes from newTrans.
                myTrans = newTrans.Multiply(myTrans)

                CsTransformUtils.SetTransform(doc, fi, myTrans)

                tx.Commit()
            Catch ex As Exception
                tx.RollBack()
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                Return Result.Failed
            End Try
        End Using

        Return Result.Succeeded
    End Function

    Public Function IsCommandAvailable(ByVal applicationData As Autodesk.Revit.UI.UIApplication, ByVal selectedCategories As Autodesk.Revit.DB.CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then Return (Not applicationData.ActiveUIDocument.Document.IsFamilyDocument) Else Return False
    End Function
End Class
