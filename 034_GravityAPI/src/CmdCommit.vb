' Lets the user pick a first pipe or pipe fitting through FittingAndPipeSelectionFilter, then runs
' a manual transaction named "Connecte 2 éléments" on the active document. Pressing Escape during
' the pick ends the command as Cancelled before any transaction is started. If the commit fails,
' the transaction is rolled back, the exception text is shown and the command returns Failed. The
' command is offered only while a project document is open.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.DB.Mechanical

Imports Gravity.API.Common
Imports Gravity.API.Parameter.Tools
Imports Gravity.API.Common.CsConnectorUtils

<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdCommit
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        ' IExternalCommand members
        ' Get application and document object
        Dim uiApp = commandData.Application
        Dim uiDoc = uiApp.ActiveUIDocument
        Dim app = uiApp.Application
        Dim doc = uiDoc.Document

        Try
            ' PickObject throws OperationCanceledException when the user presses Escape, and the
            ' Catch below turns that into Cancelled; the Nothing test covers a pick that returns
            ' no reference.
            Dim refPickedObj1 As Reference = uiDoc.Selection.PickObject(Autodesk.Revit.UI.Selection.ObjectType.Element, New FittingAndPipeSelectionFilter, "Sélectionnez un premier Tuyau ou Raccord de canalisation...")
            If refPickedObj1 Is Nothing Then Return Result.Cancelled

        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled

        End Try

        'start a transaction
        Using trans As New Transaction(doc)
            Try
                trans.Start("Connecte 2 éléments")

                trans.Commit()

            Catch ex As Exception
                ' A transaction failed to commit for some reason, report the error to the user.
                trans.RollBack()
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)

                Return Result.Failed
            End Try
        End Using

        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Returns False when no document is open and for family documents, so the command is enabled
    ''' only in project documents.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        End If
        Return False
    End Function

End Class
