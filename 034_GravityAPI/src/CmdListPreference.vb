' Collects the nominal pipe diameters offered by the segment routing rules of all pipe types in
' the document, converted out of internal units, deduplicated and sorted ascending. The command
' runs in read-only transaction mode and only computes this list.
Imports Autodesk.Revit.DB.Architecture
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.DB.Plumbing
Imports Gravity.API.Common
<Transaction(TransactionMode.ReadOnly)>
Public Class CmdListPreference
	Implements IExternalCommand

	Public Function Execute(CommandData As ExternalCommandData, ByRef Message As String, Elements As ElementSet) As Result Implements IExternalCommand.Execute

		Dim doc As Document = CommandData.Application.ActiveUIDocument.Document

		Dim tester = GetAvailablePipeSegmentSizesFromDocument(doc)

		Return Result.Succeeded
	End Function

	Private Function GetAvailablePipeSegmentSizesFromDocument(ByVal document As Autodesk.Revit.DB.Document) As List(Of Double)

		' The HashSet drops repeated diameters, e.g. two pipe types sharing a segment with sizes
		' 15 and 20 contribute each value once.
		Dim options As New HashSet(Of Double)()
		Dim pipeTypes As FilteredElementCollector = New FilteredElementCollector(document)
		pipeTypes.OfClass(GetType(Autodesk.Revit.DB.Plumbing.PipeType))

		For Each pipeType As Autodesk.Revit.DB.Plumbing.PipeType In pipeTypes.ToElements().Cast(Of Autodesk.Revit.DB.Plumbing.PipeType)()
			Dim routingPreferenceManager As Autodesk.Revit.DB.RoutingPreferenceManager = pipeType.RoutingPreferenceManager

			' Rule indices run from 0 to count minus 1; a pipe type with no segment rules skips
			' this loop, and a document with no pipe types yields an empty list.
			For routingPreferenceRuleGroupIndex As Integer = 0 To routingPreferenceManager.GetNumberOfRules(Autodesk.Revit.DB.RoutingPreferenceRuleGroupType.Segments) - 1
				Dim routingPreferenceRule As Autodesk.Revit.DB.RoutingPreferenceRule = routingPreferenceManager.GetRule(Autodesk.Revit.DB.RoutingPreferenceRuleGroupType.Segments, routingPreferenceRuleGroupIndex)
				Dim segment = TryCast(document.GetElement(routingPreferenceRule.MEPPartId), Autodesk.Revit.DB.Segment)

				For Each pipingSegmentSize As Autodesk.Revit.DB.MEPSize In segment.GetSizes()
					options.Add(CsConvertUnitUtils.ConvertValueFromInternalUnits(pipingSegmentSize.NominalDiameter, UnitDisplayType.Revit))
				Next
			Next
		Next

		' Return the unique diameter values as a list sorted in ascending order.
		Dim tester = options.ToList()
		tester.Sort()
		Return tester
	End Function
End Class
