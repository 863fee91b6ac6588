' Resizes the host application's main window to a fixed 1920 by 1080 when run, failing with a
' message if the handle does not resolve to a WPF Window; it is enabled only while a non-family
' document is open.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports System.Windows
Imports System.Windows.Interop

<Transaction(TransactionMode.Manual)> _
<Regeneration(RegenerationOption.Manual)> _
<Journaling(JournalingMode.UsingCommandData)> _
Public Class CmdWindowSize
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute

        ' The null-conditional covers a handle with no HwndSource, and TryCast gives Nothing for a
        ' non-Window root, so both reach the failure branch.
        Dim mainWindow = TryCast(HwndSource.FromHwnd(commandData.Application.MainWindowHandle)?.RootVisual, Window)
        If mainWindow Is Nothing Then
            message = "The main window is not a WPF window."
            Return Result.Failed
        End If

        ' WPF sizes are device-independent units, so at 150% display scaling this width is 2880
        ' physical pixels.
        mainWindow.Width = 1920
        mainWindow.Height = 1080

        Return Result.Succeeded

    End Function

    ''' <summary>
    ''' Usage: Check whether the command can be executed in the current context.
    ''' </summary>   
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' With no active document the command stays disabled.
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else : Return False
        End If
    End Function

End Class
