' Runs as a read-only Revit command: if either validation fails, its warning is shown and the
' command still returns Succeeded; otherwise the main window opens.
Option Strict Off
Option Explicit On

Imports System
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Gravity.API.Common

<TransactionAttribute(TransactionMode.ReadOnly)>
Public Class CmdAnalizer : Implements Autodesk.Revit.UI.IExternalCommand

    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

        If Not CsRoutingValidation.ValidateMep(commandData.Application.Application) Then CsRoutingValidation.MepWarning() : Return Result.Succeeded
        If Not CsRoutingValidation.ValidatePipesDefined(commandData.Application.ActiveUIDocument.Document) Then CsRoutingValidation.PipesDefinedWarning() : Return Result.Succeeded

        ' ShowDialog is modal, so Succeeded is returned only after the window closes.
        Dim im As New MainWindow(commandData.Application)
        im.ShowDialog()
        Return Result.Succeeded
    End Function

End Class
