Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

''' <summary>
''' The entry points of the test command whose list lives in CmdExtendPipeToFitting.vb: it shows
''' the pipe fittings of the active document (no button reaches it).
''' </summary>
Partial Public Class CmdTestElementFilter

    Public Function Execute(CommandData As ExternalCommandData, ByRef Message As String, Elements As ElementSet) As Result Implements IExternalCommand.Execute
        GetListPipeFittingFamily(CommandData.Application.ActiveUIDocument.Document)
        Return Result.Succeeded
    End Function

    Public Function IsCommandAvailable(ApplicationData As UIApplication, SelectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        Return ApplicationData.ActiveUIDocument IsNot Nothing
    End Function

End Class
