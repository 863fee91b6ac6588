' Option Compare Text makes the category name comparisons below case-insensitive. The command
' joins two selected MEP elements with a new duct. The first pass finds an outgoing supply-air
' HVAC connector on instances whose family category is "Raccords de canalisation", and takes that
' element's level. The second pass finds a connector on another selected instance at the same Y.
' When both are found, the duct is created between them in its own transaction.
Option Compare Text
Imports Autodesk.Revit.DB.Architecture
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.DB.Mechanical
Imports System.IO
<Journaling(JournalingMode.NoCommandData)>
<Regeneration(RegenerationOption.Manual)>
<Transaction(TransactionMode.Manual)>
Public Class CmdConnectFitting

	Implements IExternalCommand

	Public Function Execute(commandData As ExternalCommandData,
                            ByRef message As String,
                            elements As ElementSet) As Result Implements IExternalCommand.Execute

		Dim uiapp As UIApplication = commandData.Application
		Dim uiDoc As UIDocument = uiapp.ActiveUIDocument
		Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
		Dim doc As Document = uiDoc.Document
		Dim sel As Autodesk.Revit.UI.Selection.Selection = uiDoc.Selection

		Dim levelId As ElementId = ElementId.InvalidElementId


		Dim FirstCon As Connector = Nothing
		Dim SecondCon As Connector = Nothing
		Dim connectors As ConnectorSetIterator = Nothing
		Dim selectedIds As ICollection(Of ElementId) = uiDoc.Selection.GetElementIds

		' Every qualifying fitting overwrites FirstCon and levelId, because Exit While leaves only
		' the connector loop, so the last qualifying fitting in selection order wins.
		For Each s As ElementId In selectedIds
			Dim el = doc.GetElement(s)
			If TypeOf (el) Is FamilyInstance Then

				Dim family = TryCast(el, FamilyInstance)

				If family.Symbol.Family.FamilyCategory.Name = "Raccords de canalisation" Then

					connectors = family.MEPModel.ConnectorManager.Connectors.ForwardIterator

					While connectors.MoveNext
						Dim portCon As Connector
						portCon = TryCast(connectors.Current, Connector)
						If portCon.Direction = FlowDirectionType.Out Then
							If portCon.Domain = Domain.DomainHvac AndAlso portCon.DuctSystemType = Mechanical.DuctSystemType.SupplyAir Then
								levelId = el.LevelId
								FirstCon = portCon
								Exit While
							End If
						End If

					End While
				End If
			End If
		Next

		For Each s As ElementId In selectedIds
			Dim el = doc.GetElement(s)
			If TypeOf (el) Is FamilyInstance Then

				Dim family = TryCast(el, FamilyInstance)

				If family.MEPModel IsNot Nothing AndAlso family.MEPModel.ConnectorManager IsNot Nothing AndAlso family.Symbol.Family.FamilyCategory.Name <> "Raccords de canalisation" Then

					connectors = family.MEPModel.ConnectorManager.Connectors.ForwardIterator

					While connectors.MoveNext
						' Once SecondCon is set, this guard stops later elements from replacing
						' it, so the first aligned connector found is kept.
						If SecondCon Is Nothing Then

							Dim portCon As Connector
							portCon = TryCast(connectors.Current, Connector)

							' Y origins within 0.001 internal units count as aligned, e.g. 10.0004
							' against 10.0 matches but 10.002 does not.
							If FirstCon IsNot Nothing AndAlso Math.Abs(portCon.Origin.Y - FirstCon.Origin.Y) < 0.001 Then
								SecondCon = portCon
								Exit While
							End If

						End If


					End While
				End If

			End If
		Next

		If FirstCon IsNot Nothing AndAlso SecondCon IsNot Nothing Then

			Dim duct = New FilteredElementCollector(uiDoc.Document)
			duct.OfClass(GetType(DuctType))

			' String.Contains ignores Option Compare Text and stays case-sensitive; with no
			' matching duct type, nothing is created yet Succeeded is returned.
			Dim ductResult = From element In duct Where element.Name.Contains("Mitered Elbows") Select element
			Dim e1 As DuctType = ductResult.Cast(Of DuctType).FirstOrDefault

			If e1 IsNot Nothing Then
				Using ductTr As New Transaction(doc, "Connect élément")
					ductTr.Start()
					Dim curDuct As Element = Autodesk.Revit.DB.Mechanical.Duct.Create(doc, e1.Id, levelId, FirstCon, SecondCon)
					ductTr.Commit()
				End Using

			End If


		End If


		' On an exception this transaction is rolled back, the exception text is appended to
		' message and Failed is returned; otherwise Finally commits it.
		Dim tr As Transaction = New Transaction(commandData.Application.ActiveUIDocument.Document, "Connect élément")


		Try
			tr.Start("Connect élément")


		Catch ex As Exception
			If tr.GetStatus() = TransactionStatus.Started Then tr.RollBack()
			message = message + ex.ToString()
			Return Autodesk.Revit.UI.Result.Failed
		Finally
			If tr.GetStatus() = TransactionStatus.Started Then tr.Commit()
		End Try

		Return Autodesk.Revit.UI.Result.Succeeded

	End Function
End Class
