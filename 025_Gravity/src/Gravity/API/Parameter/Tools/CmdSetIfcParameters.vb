' Adds IFC shared parameters to the active family document. IfcParameterAssigner, built for the
' running Revit version, gives the path of the shared parameter file. The command points Revit at
' that file, opens it, and passes it to AddSharedParameter inside one transaction. At the end it
' reports how many parameters were assigned, or shows the assigner's own message buffer when the
' call returns False.
Option Compare Text
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Gravity.API.Parameter.Tools
Imports System.IO
Imports System.Environment
Imports System
Imports System.Windows.Forms

Namespace Gravity.API.Parameter.Tools
#Region "CmdSetIfcParameters"
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.NoCommandData)>
Public Class CmdSetIfcParameters
    Implements IExternalCommand, IExternalCommandAvailability

    Private m_AssignedCount As Integer


    Public Function Execute(ByVal CommandData As Autodesk.Revit.UI.ExternalCommandData, ByRef Message As String, ByVal Elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute
        Dim uiapp As UIApplication = CommandData.Application
        ' ActiveUIDocument is not checked for Nothing here; IsCommandAvailable enables the command
        ' only when one exists.
        Dim doc As Document = uiapp.ActiveUIDocument.Document
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim RevitVersion As String = app.VersionNumber

        Dim IfcAssigner As New IfcParameterAssigner(app, doc, RevitVersion)

        ' Checked before the application setting is changed, so a missing file leaves that setting
        ' as it was.
        If Not File.Exists(IfcAssigner.SharedFullFileName) Then
            TaskDialog.Show("Assigne des paramètres Ifc", "Ne trouve pas le fichier " & IfcAssigner.SharedFileName)
            Return Result.Failed
        End If

        ' Set on the application and not restored afterwards, so later shared-parameter work in
        ' the session uses this file.
        app.SharedParametersFilename = IfcAssigner.SharedFullFileName

        Dim sharedParameterFile As DefinitionFile

        ' Open the Shared Parameter File
        Try
            sharedParameterFile = app.OpenSharedParameterFile()
        Catch ex As Exception
            TaskDialog.Show("Assigne des paramètres Ifc", ex.Message)
            Return Result.Failed
        End Try

        Using t As New Transaction(doc)
            Try

                t.Start("Assigne des paramètres Ifc")
                ' Returning from inside Using leaves the transaction uncommitted, and its disposal
                ' rolls it back.
                If Not (IfcAssigner.AddSharedParameter(sharedParameterFile)) Then
                    If (IfcAssigner.MessageBuff.ToString() <> String.Empty) Then
                        TaskDialog.Show("Importe des paramètres Ifc", IfcAssigner.MessageBuff.ToString())
                    End If
                    Return Result.Failed
                End If
                t.Commit()

            Catch ex As Exception
                Message = ex.Message
                t.RollBack()
                Return Result.Failed

            End Try
        End Using

        ' Chooses singular or plural wording, for example 1 gives "1 paramètre Ifc a été Assigné".
        ' A count of 0 gives a plain completion message.
        If IfcAssigner.AssignedCount > 0 Then
            If IfcAssigner.AssignedCount > 1 Then
                TaskDialog.Show("Assigne des paramètres Ifc", IfcAssigner.AssignedCount.ToString + " paramètres Ifc ont été Assignés avec succès !.")
            Else
                TaskDialog.Show("Assigne des paramètres Ifc", IfcAssigner.AssignedCount.ToString + " paramètre Ifc a été Assigné avec succès !.")
            End If
        Else
            TaskDialog.Show("Assigne des paramètres Ifc", "La fonction c'est terminée avec succès !.")
        End If

        Return Result.Succeeded

    End Function

    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As Autodesk.Revit.DB.CategorySet) As Boolean Implements Autodesk.Revit.UI.IExternalCommandAvailability.IsCommandAvailable

        ' Typically, you need an active document for most operations
        If applicationData.ActiveUIDocument IsNot Nothing Then
            ' The command is only available when the active document is a family document
            Return applicationData.ActiveUIDocument.Document.IsFamilyDocument
        End If

        ' By default, the command is not available if there's no active document
        Return False

    End Function

End Class
#End Region

End Namespace
