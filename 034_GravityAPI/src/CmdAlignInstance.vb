' Lets the user pick one pipe fitting and reset its placement to the world frame. It reads the
' fitting's connectors, then, inside a single transaction, passes SetTransform a transform whose
' axes are the world X, Y and Z axes and whose origin is zero. Cancelling the pick returns
' Cancelled. An exception inside the transaction rolls it back, shows the message and returns
' Failed.
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection

Imports Gravity.API.Common

Imports System.Math

<Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual), Journaling(JournalingMode.NoCommandData)>
Public Class CmdAlignInstance
    Implements Autodesk.Revit.UI.IExternalCommand

    Public Function Execute(ByVal CommandData As Autodesk.Revit.UI.ExternalCommandData,
                            ByRef Message As String,
                            ByVal Elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute

        Dim uiApp As UIApplication = CommandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim Application As Application = uiApp.Application
        Dim Document As Document = uiDoc.Document

        ' Demande à l'utilisateur de sélectionner l'élément
        Dim ref1 As Reference = Nothing
        Try
            ' PickObject throws OperationCanceledException when the user presses Esc, and this
            ' catch turns that into a Nothing reference so the If below returns Cancelled instead
            ' of propagating the exception.
            ref1 = uiDoc.Selection.PickObject(ObjectType.Element, New FittingSelectionFilter, "Sélectionnez un Raccord de canalisation...")
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            ref1 = Nothing
        End Try

        If ref1 IsNot Nothing Then
            Dim familyInstance As FamilyInstance = CType(Document.GetElement(ref1.ElementId), FamilyInstance)

            Dim connectors As List(Of Connector) = familyInstance.GetFisConnectors

            Using transaction As New Transaction(Document, "Aligne Instance")
                Try
                    transaction.Start()

                    Dim transform1 As Transform = Transform.Identity
                    Dim transform2 As Transform = Transform.Identity

                    ' The basis vectors and origin are assigned explicitly as the world axes and
                    ' zero point, so the transform handed to SetTransform is the identity
                    ' placement.
                    transform1.BasisX = New XYZ(1, 0, 0)
                    transform1.BasisY = New XYZ(0, 1, 0)
                    transform1.BasisZ = New XYZ(0, 0, 1)
                    transform1.Origin = New XYZ(0, 0, 0)

                    SetTransform(Document, familyInstance, transform1)

                    transaction.Commit()

                Catch ex As Exception
                    ' Rolling back discards anything SetTransform changed before the exception, so
                    ' the document is left as it was before the command.
                    transaction.RollBack()
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                    Return Autodesk.Revit.UI.Result.Failed
                End Try
            End Using

        Else
            Return Autodesk.Revit.UI.Result.Cancelled
        End If

        Return Autodesk.Revit.UI.Result.Succeeded

    End Function


End Class
