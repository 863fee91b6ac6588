' Revit external command that counts the elements returned by
' CsConnectorUtils.GetConnectorElements for the active document and reports that number in a task
' dialog without modifying the model. Any exception is copied into the message and the command
' returns Failed.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Gravity.API.Common

<Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual), Journaling(JournalingMode.UsingCommandData)>
Public Class CmdGetConnectorElements
    Implements IExternalCommand

    Public Function Execute(ByVal CommandData As ExternalCommandData,
      ByRef Message As String,
      ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim uiapp As UIApplication = CommandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim doc As Document = uidoc.Document

        Dim sCollClass As FilteredElementCollector
        Try

            sCollClass = CsConnectorUtils.GetConnectorElements(doc, False)
            Dim mounth As Integer = sCollClass.Count

            Dim tdQuestion As New TaskDialog("CmdGetConnectorElements")
            tdQuestion.MainContent = "Connecteurs trouvé(s) : " & sCollClass.Count.ToString
            ' With TitleAutoPrefix off, the dialog title is shown exactly as given, without Revit
            ' adding the add-in name.
            tdQuestion.TitleAutoPrefix = False

            tdQuestion.Show()

            Return Result.Succeeded

        Catch ex As Exception
            Message = ex.ToString()
            Return Result.Failed
        End Try

    End Function

End Class
