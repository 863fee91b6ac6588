' A test command that shows a greeting dialog. It is enabled only while the active graphical view
' is a sheet.
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.Attributes
<Autodesk.Revit.Attributes.Transaction(TransactionMode.Manual)>
Public Class DummyCommand : Implements IExternalCommand, IExternalCommandAvailability
    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute

        TaskDialog.Show("Dev", "Hello :-)")

        Return Result.Succeeded
    End Function
    ''' <summary>
    ''' With no open document, or when the active view is not a ViewSheet, the button stays
    ''' disabled.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument Is Nothing Then Return False
        Dim CurView = TryCast(applicationData.ActiveUIDocument.ActiveGraphicalView, ViewSheet)
        Return CurView IsNot Nothing

    End Function

End Class
