Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Plumbing

Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common

''' <summary>
''' With manual regeneration the model is not regenerated automatically after each change inside the
''' transaction; UsingCommandData journals the command through its command data.
''' </summary>
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdTransformInstance
    Implements IExternalCommand

    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim app As UIApplication = CommandData.Application
        Dim uidoc As UIDocument = app.ActiveUIDocument
        Dim rvtApp As Autodesk.Revit.ApplicationServices.Application = app.Application
        Dim doc As Document = uidoc.Document
        ' Only elements that pass FittingSelectionFilter can be picked.
        Dim refObj0 As Reference = Nothing
        Try
            refObj0 = uidoc.Selection.PickObject(ObjectType.Element, New FittingSelectionFilter, "Sélectionnez un Raccord de canalisation...")
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            ' Esc becomes a null reference so that cancellation leaves through the single check
            ' below.
            refObj0 = Nothing
        End Try
        If refObj0 Is Nothing Then Return Result.Cancelled
        ' The returned Element is narrowed to FamilyInstance implicitly, which throws at run time
        ' if the picked element is of another type.
        Dim fi As FamilyInstance = doc.GetElement(refObj0.ElementId)

        CsConnectorUtils.GetFisConnectors(fi)

        ' Using disposes the transaction on every exit, and a started transaction disposed before
        ' Commit is rolled back.
        Using tx As New Transaction(doc, "Transform Instance")
            Try
                tx.Start()

                ' Identity gives a zero origin and axis-aligned X, Y and Z.
                Dim myTrans0 As Transform = Transform.Identity
                Dim trans As Transform = Transform.Identity

                ' Applies the identity transform to the fitting; the change is kept only if Commit
                ' is reached without an exception.
                CsTransformUtils.SetTransform(doc, fi, myTrans0)

                tx.Commit()
            Catch ex As Exception
                ' Rollback undoes everything done since Start, then the exception message is shown
                ' and Failed is returned.
                tx.RollBack()
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                Return Result.Failed
            End Try
        End Using

        Return Result.Succeeded
    End Function

End Class
