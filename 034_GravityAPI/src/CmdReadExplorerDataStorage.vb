' Revit external command, run under manual transaction mode, that takes the active document and
' reports success to Revit.
#Region "Imports"

Imports System
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB

#End Region

<Transaction(TransactionMode.Manual)>
Public Class CmdReadExplorerDataStorage
   Implements IExternalCommand

	Public Function Execute(ByVal CommandData As ExternalCommandData,
	  ByRef Message As String,
	  ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute

		' The document comes from the project open in the Revit window.
		Dim doc As Document = CommandData.Application.ActiveUIDocument.Document


		Return Result.Succeeded

	End Function

End Class
