' Moves a picked family instance to a computed position. The instance's location point is rotated
' a quarter turn about a vertical axis through a fixed point given in centimetres, and then
' translated by (5,10,0) in internal units. The element is moved by the difference between that
' result and its current point. All of this happens inside one transaction that rolls back and
' shows the exception text on any failure.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common


<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdTransformXYZ
    Implements IExternalCommand, IExternalCommandAvailability

    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim app As UIApplication = CommandData.Application
        Dim uidoc As UIDocument = app.ActiveUIDocument
        Dim rvtApp As Autodesk.Revit.ApplicationServices.Application = app.Application
        Dim doc As Document = uidoc.Document
        Dim refObj0 As Reference = uidoc.Selection.PickObject(ObjectType.Element, "Sélectionnez un Element...")
        If refObj0 Is Nothing Then Return Result.Cancelled
        Dim Elem As Autodesk.Revit.DB.Element = doc.GetElement(refObj0.ElementId)
        ' The pick must be a FamilyInstance; TryCast gives Nothing for anything else.
        Dim fi As FamilyInstance = TryCast(Elem, FamilyInstance)
        If fi Is Nothing Then Return Result.Failed


        Using tx As New Transaction(doc, "Transform Element")

            Try
                tx.Start()
                Dim InstTransf As Transform = fi.GetTransform

                ' For an instance without a LocationPoint, TryCast gives Nothing and reading
                ' .Point throws, which the Catch turns into a rollback and a Failed result.
                Dim pt As XYZ = TryCast(fi.Location, LocationPoint).Point

                pt.XyzToString(UnitDisplayType.Default)

                ' The rotation center is given as (100,100,0) centimetres and converted by
                ' XyzToInternalUnits before it is used.
                Dim pp As XYZ = New XYZ(100, 100, 0).XyzToInternalUnits(UnitTypeId.Centimeters)

                Dim myAxe As XYZ = New XYZ(0, 0, 1)

                ' 1.5707963268 radians is about 90 degrees, a quarter turn counterclockwise about
                ' +Z.
                Dim rotateAngle As Double = 1.5707963268

                Dim transfoRot As Transform = Transform.CreateRotationAtPoint(myAxe, rotateAngle, pp)

                Dim movPoint As XYZ = New XYZ(5, 10, 0)
                Dim transfoMove As Transform = Transform.CreateTranslation(movPoint)

                ' transfoMove.Multiply(transfoRot) applies the rotation first and then the
                ' translation; a point at pp + (1,0,0) rotates to pp + (0,1,0) and then ends at pp
                ' + (5,11,0).
                Dim newLocation As XYZ = transfoMove.Multiply(transfoRot).OfPoint(pt)

                ' MoveElement reads its XYZ as a displacement, so the element moves by
                ' the difference between newLocation and its current position.
                ElementTransformUtils.MoveElement(doc, Elem.Id, newLocation.Subtract(pt))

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
