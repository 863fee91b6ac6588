' Revit external command that opens a window owned by the Revit main window and centered over it,
' then returns without waiting for the user to close it.
Imports System.Windows
Imports System.Windows.Interop
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
<Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual)>
Public Class CmdShowFilesCleaner
	Implements IExternalCommand, IExternalCommandAvailability

    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute
		Dim uiApplication As UIApplication = commandData.Application
		Try
			Dim mainWindow As New WPF.FilesCleaner.MainWindow()
			Dim mainWindowHandle As IntPtr = uiApplication.MainWindowHandle
			' Setting the Revit window handle as owner keeps this window above Revit and lets
			' CenterOwner find a parent.
			Dim windowInteropHelper As New WindowInteropHelper(mainWindow) With
			{
				.Owner = mainWindowHandle
			}
			mainWindow.WindowStartupLocation = WindowStartupLocation.CenterOwner
			' Show is modeless, so Execute returns while the window stays open.
			mainWindow.Show()
		Catch exc As Exception
			' Any exception while creating or showing the window is reported as Failed.
			Return Result.Failed
		End Try
		Return Result.Succeeded
    End Function

	Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
		' Always available, whether or not a document is open.
		Return True
	End Function
End Class
