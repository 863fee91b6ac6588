Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical

''' <summary>
''' Routing preference analysis of one pipe (or duct) type: which sizes its segments give, which
''' sizes a fitting rule group leaves uncovered, and which part each group picks for a given size.
''' Sizes are in Revit internal units (feet).
''' </summary>
Public Class Analyzer

    Private Shared ReadOnly FittingGroups As RoutingPreferenceRuleGroupType() = {
        RoutingPreferenceRuleGroupType.Elbows, RoutingPreferenceRuleGroupType.Junctions, RoutingPreferenceRuleGroupType.Crosses,
        RoutingPreferenceRuleGroupType.Transitions, RoutingPreferenceRuleGroupType.Unions, RoutingPreferenceRuleGroupType.MechanicalJoints}

    Private ReadOnly m_Manager As RoutingPreferenceManager
    Private ReadOnly m_Document As Document
    Private ReadOnly m_Size As Double

    Public Sub New(Manager As RoutingPreferenceManager, Doc As Document)
        m_Manager = Manager
        m_Document = Doc
    End Sub

    Public Sub New(Manager As RoutingPreferenceManager, Size As Double, Doc As Document)
        Me.New(Manager, Doc)
        m_Size = Size
    End Sub

    ''' <summary>One Warning element per rule group that has no rule for a size the segments give.</summary>
    Public Function GetWarnings() As XDocument
        Dim Root As New XElement("RoutingPreferenceAnalysis")
        Dim Sizes = GetAvailablePipeSegmentSizes(m_Manager, m_Document)
        For Each Group In FittingGroups
            For Each Size In Sizes
                If FindRule(m_Manager, Group, Size) Is Nothing Then
                    Root.Add(New XElement("Warning", New XAttribute("group", Group.ToString()),
                                          New XAttribute("size", ToDocumentUnits(Size))))
                End If
            Next
        Next
        Return New XDocument(Root)
    End Function

    ''' <summary>For the analyzer's size: the part (or none) each rule group picks, segments included.</summary>
    Public Function GetSpecificSizeQuery() As XDocument
        Dim Root As New XElement("RoutingPreferenceAnalysisSizeQuery", New XAttribute("size", ToDocumentUnits(m_Size)))
        For Each Group In {RoutingPreferenceRuleGroupType.Segments}.Concat(FittingGroups)
            Dim Rule = FindRule(m_Manager, Group, m_Size)
            Dim PartName As String = "None"
            If Rule IsNot Nothing Then
                Dim Part = m_Document.GetElement(Rule.MEPPartId)
                Dim Symbol = TryCast(Part, FamilySymbol)
                PartName = If(Symbol IsNot Nothing AndAlso Symbol.Family IsNot Nothing, Symbol.Family.Name & " " & Symbol.Name, If(Part Is Nothing, "None", Part.Name))
            End If
            Root.Add(New XElement("MepPart", New XAttribute("group", Group.ToString()), New XAttribute("partName", PartName)))
        Next
        Return New XDocument(Root)
    End Function

    ''' <summary>The nominal sizes of the segments named by the Segments rules, each within its rule's range.</summary>
    Public Shared Function GetAvailablePipeSegmentSizes(Manager As RoutingPreferenceManager, Doc As Document) As List(Of Double)
        Dim Sizes As New SortedSet(Of Double)
        For Index = 0 To Manager.GetNumberOfRules(RoutingPreferenceRuleGroupType.Segments) - 1
            Dim Rule = Manager.GetRule(RoutingPreferenceRuleGroupType.Segments, Index)
            Dim Seg = TryCast(Doc.GetElement(Rule.MEPPartId), Segment)
            If Seg Is Nothing Then Continue For
            For Each Size In Seg.GetSizes()
                If IsInRule(Rule, Size.NominalDiameter) Then Sizes.Add(Size.NominalDiameter)
            Next
        Next
        Return Sizes.ToList()
    End Function

    ''' <summary>The round duct sizes of the document, as the duct segments rules allow them.</summary>
    Public Shared Function GetAvailableDuctSegmentSizes(Manager As RoutingPreferenceManager, Doc As Document) As List(Of Double)
        Dim Sizes = GetAvailablePipeSegmentSizes(Manager, Doc)
        If Sizes.Count > 0 Then Return Sizes
        Dim Settings = DuctSizeSettings.GetDuctSizeSettings(Doc)
        Return (From Pair In Settings Where Pair.Key = DuctShape.Round From Size In Pair.Value Select Size.NominalDiameter).Distinct().OrderBy(Function(d) d).ToList()
    End Function

    Private Shared Function FindRule(Manager As RoutingPreferenceManager, Group As RoutingPreferenceRuleGroupType, Size As Double) As RoutingPreferenceRule
        For Index = 0 To Manager.GetNumberOfRules(Group) - 1
            Dim Rule = Manager.GetRule(Group, Index)
            If IsInRule(Rule, Size) Then Return Rule
        Next
        Return Nothing
    End Function

    Private Shared Function IsInRule(Rule As RoutingPreferenceRule, Size As Double) As Boolean
        If Rule.NumberOfCriteria = 0 Then Return True
        For Index = 0 To Rule.NumberOfCriteria - 1
            Dim Criterion = TryCast(Rule.GetCriterion(Index), PrimarySizeCriterion)
            If Criterion IsNot Nothing AndAlso Size >= Criterion.MinimumSize AndAlso Size <= Criterion.MaximumSize Then Return True
        Next
        Return False
    End Function

    Private Function ToDocumentUnits(Size As Double) As String
        Return CsRoutingUnitConvert.ConvertValueDocumentUnits(Size, m_Document).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
