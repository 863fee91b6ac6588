' Adds a formula to a family parameter of the active family document. Option Compare Text makes
' the name test in Execute case-insensitive, so di and DI both match. Each match that accepts a
' formula and has none gets a size_lookup formula. All of this runs in one transaction that is
' rolled back if anything throws.
Option Compare Text
#Region "Namespaces"
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Gravity.API.Common
#End Region

<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdSetFormula
    Implements IExternalCommand

    Public Function Execute(ByVal commandData As Autodesk.Revit.UI.ExternalCommandData,
                            ByRef message As String,
                            ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute
        'on récupère la demande d'exécution
        ' Get application and document objects
        Dim uiApp As Autodesk.Revit.UI.UIApplication = commandData.Application
        Dim uiDoc As Autodesk.Revit.UI.UIDocument = uiApp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
        Dim Doc As Document = uiDoc.Document

        'Démarrage de la transaction
        Dim trans As Transaction = New Transaction(commandData.Application.ActiveUIDocument.Document, "SetFormula")

        Try
            trans.Start("SetFormula")

            ' Every family parameter is visited, and a parameter that already has a formula keeps
            ' it.
            For Each f As FamilyParameter In Doc.FamilyManager.Parameters
                If f.Definition.Name = "di" Then
                    If f.CanAssignFormula Then
                        ' The formula string is passed as written; Revit parses it in SetFormula,
                        ' and a formula it rejects throws, which rolls back the whole transaction.
                        Dim s As String = "size_lookup(Table_Dim, ""di"", 21.7 mm, d)"

                        If f.Formula Is Nothing Then
                            Doc.FamilyManager.SetFormula(f, s)
                        End If
                    End If
                End If
            Next

            trans.Commit()

        Catch ex As Exception
            trans.RollBack()
            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
            Return Result.Failed
        End Try

        Return Result.Succeeded

    End Function

End Class
