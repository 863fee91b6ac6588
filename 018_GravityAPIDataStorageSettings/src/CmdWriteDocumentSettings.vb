' Revit external command, run in manual transaction mode, that calls
' SettingsStorage.CreateDataStorageSettingsDocument for the active document. It returns Failed
' with a message when that call gives Nothing, and Succeeded otherwise.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports System.Windows.Forms
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB.ExtensibleStorage

''' <summary>
''' Manual mode means Revit opens no transaction around Execute, so any model change must start its
''' own.
''' </summary>
<TransactionAttribute(TransactionMode.Manual)>
Public Class CmdWriteDocumentSettings
    Implements IExternalCommand

    Public Function Execute(commandData As Autodesk.Revit.UI.ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim ui_app As UIApplication = commandData.Application
        Dim ui_doc As UIDocument = ui_app.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = ui_app.Application
        Dim Doc = ui_doc.Document
        Dim settingsDataStorage = SettingsStorage.CreateDataStorageSettingsDocument(Doc)
        If settingsDataStorage Is Nothing Then
            message = "Impossible d'écrire les Settings"
            Return Result.Failed
        End If
        Return Result.Succeeded
    End Function
End Class
