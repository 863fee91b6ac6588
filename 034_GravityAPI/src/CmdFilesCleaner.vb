Imports System.IO
Imports System.Reflection
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB

''' <summary>
''' Only starts an external program and never touches the model.
''' </summary>
<Transaction(TransactionMode.Manual)>
Public Class CmdFilesCleaner
	Implements IExternalCommand
	Implements IExternalCommandAvailability

	''' <summary>
	''' First looked for in the same folder as the loaded add-in assembly.
	''' </summary>
	Private Const FileCleanerName As String = "Gravity.Wpf.FilesCleaner.exe"

	Private Const FileCleanerDebugPath As String = "D:\REVIT\Revit Gravity Net\bin\Debug"
	Private Const FileCleanerReleasePath As String = "D:\REVIT\Revit Gravity Net\bin\Release"


	Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As Autodesk.Revit.DB.ElementSet) As Result Implements IExternalCommand.Execute

		' STEP 01
		Dim strPathname As String = Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), FileCleanerName)

		' If its not in the folder of the .dll loading it
		' it is assumed that you are on the development machine
		' and the generated assembly is being loaded directly
		' from built binary location
		If Not File.Exists(strPathname) Then
			strPathname = Path.Combine(FileCleanerReleasePath, FileCleanerName)
			' If neither fallback exists, the debug path is still used, so Process.Start fails
			' below.
			If Not File.Exists(strPathname) Then
				strPathname = Path.Combine(FileCleanerDebugPath, FileCleanerName)
			End If
		End If


		Try

			' STEP 02
			Process.Start(strPathname)

		Catch ex As Exception

			' A missing or unlaunchable program gives Failed with an empty message.
			Return Result.Failed

		End Try

		' Return command result as success
		Return Result.Succeeded

	End Function

	''' <summary>
	''' Available even when no document is open.
	''' </summary>
	Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
		Return True
	End Function

End Class
