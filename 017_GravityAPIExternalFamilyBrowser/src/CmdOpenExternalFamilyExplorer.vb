' Revit command that starts the separate program `Gravity.Wpf.ExternalExplorer.exe` as its own
' process and returns at once without waiting. It looks for the executable beside the running
' add-in assembly first, then in two fixed build folders. If starting the process throws, the
' command reports failure without setting a message. It is available only while a project document
' is active.
Imports System
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.Attributes
Imports System.IO


<Transaction(Autodesk.Revit.Attributes.TransactionMode.Manual)>
Public Class CmdOpenExternalFamilyExplorer
    Implements Autodesk.Revit.UI.IExternalCommand, IExternalCommandAvailability


    Public Function Execute(commandData As Autodesk.Revit.UI.ExternalCommandData, ByRef message As String, elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute
        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim Application As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
        Dim Document As Document = uiDoc.Document

        ' Chargement de l'Explorateur Externe

        Dim AppPath As String = System.IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
        ' The add-in assembly's own folder is tried first.
        Dim exePath As String = System.IO.Path.Combine(AppPath, "Gravity.Wpf.ExternalExplorer.exe")
        ' Fallback order is the Debug folder, then Release. If none exists, `exePath` keeps the
        ' Release path and `Process.Start` fails below.
        If Not IO.File.Exists(exePath) Then
            exePath = "D:\Revit Gravity Net\bin\Debug\Gravity.Wpf.ExternalExplorer.exe"
            If Not IO.File.Exists(exePath) Then
                exePath = "D:\Revit Gravity Net\bin\Release\Gravity.Wpf.ExternalExplorer.exe"
            End If
        End If
        Try
            ' Starts the process and returns immediately; Revit keeps no handle to it.
            System.Diagnostics.Process.Start(exePath)

        Catch ex As Exception

            ' The message argument is left unset, so Revit gets no explanation of the failure.
            Return Result.Failed
        End Try
        Return Result.Succeeded

    End Function


    ''' <summary>
    ''' True only when an open document exists and it is not a family document.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements Autodesk.Revit.UI.IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If
    End Function

End Class
