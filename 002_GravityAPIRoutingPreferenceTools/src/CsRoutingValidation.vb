Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI

''' <summary>
''' Checks made before routing preferences are read or changed: Revit's piping (MEP) must be enabled
''' and the project must hold at least one pipe type.
''' </summary>
Public Class CsRoutingValidation

    Public Shared Function ValidateMep(App As Autodesk.Revit.ApplicationServices.Application) As Boolean
        Return App.IsPipingEnabled
    End Function

    Public Shared Sub MepWarning()
        TaskDialog.Show("Préférences de routage Gravity", "Les fonctions MEP (canalisations) de Revit sont requises pour cette commande.")
    End Sub

    Public Shared Function ValidatePipesDefined(Doc As Document) As Boolean
        Return New FilteredElementCollector(Doc).OfClass(GetType(PipeType)).Any()
    End Function

    Public Shared Sub PipesDefinedWarning()
        TaskDialog.Show("Préférences de routage Gravity", "Au moins un type de canalisation doit être défini dans le projet.")
    End Sub

End Class
