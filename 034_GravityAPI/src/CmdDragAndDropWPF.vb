' Revit external command that opens the family drag-and-drop WPF window and keeps it in a shared
' application field. Its availability check enables it only when the active document is a project,
' not a family.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
''' <summary>
''' With manual transaction mode Revit opens no transaction around Execute.
''' </summary>
<TransactionAttribute(TransactionMode.Manual)>
<RegenerationAttribute(RegenerationOption.Manual)>
<JournalingAttribute(JournalingMode.UsingCommandData)>
Public Class CmdDragAndDropWPF
    Implements Autodesk.Revit.UI.IExternalCommand
    Implements Autodesk.Revit.UI.IExternalCommandAvailability
    Function Execute(commandData As Autodesk.Revit.UI.ExternalCommandData, ByRef message As String, elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute
        ' Kept on GravityApplication so the window stays reachable after Execute returns.
        GravityApplication.DragAndDropWPF = Global.Gravity.API.FamilyDragAndDropWPF.GetWPFWindow(commandData)
        Return Result.Succeeded
    End Function

    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' False with no open document or inside the Family Editor.
        Return applicationData.ActiveUIDocument IsNot Nothing AndAlso Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
    End Function
End Class
