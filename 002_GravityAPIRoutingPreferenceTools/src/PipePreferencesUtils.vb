' Reads and rewrites the routing preferences of Revit pipe types and turns their rules into item
' objects for WPF preference lists. The item builders walk one rule group of a pipe type by index,
' resolve each rule's MEPPartId to a FamilySymbol, and read its description, its preview image and
' an integer kind parameter (TypeElbow, TypeTee, TypeCross or TypeUnion). The filtered builders
' also keep only symbols whose CanBeUsedFor bits cover the requested filter. ChangePipeRule and
' ChangePipesRules reorder elbow rules by holding them, removing them from the
' RoutingPreferenceManager and adding them back, so the order of those calls sets rule priority.
' The remaining functions collect pipe types, segments and hydronic piping system types, and
' Option Compare Text makes every = and <> string comparison here case-insensitive.
Option Compare Text

Imports System.Collections.Generic
Imports System.Drawing
Imports System.Linq
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Gravity.WPF.Preferences
Imports Gravity.API.FamilyBrowser
Imports Gravity.WPF
Imports Gravity.API.Common

''' <summary>
''' Every routine except RemovePipeRules is Shared, so callers use them without an instance;
''' GetFamilyNameById, which most of them use to name a rule's part, is reached through the
''' PreferencesUtils base.
''' </summary>
Public Class PipePreferencesUtils
    Inherits PreferencesUtils


    ''' <summary>
    ''' Deletes the single rule at Index in the given group; rules after it move down one place, so
    ''' deleting several by ascending index skips every other one unless the index is held fixed or
    ''' deletions run from the end.
    ''' </summary>
    Public Sub RemovePipeRules(PipeType As PipeType, eGroupType As RoutingPreferenceRuleGroupType, Index As Integer)

        PipeType.RoutingPreferenceManager.RemoveRule(eGroupType, Index)

    End Sub

    ''' <summary>
    ''' Reorders the elbow rules by rebuilding the group: it copies the rules, reorders the copy,
    ''' clears the group and adds the copy back in order. The count and the copied rules come from
    ''' the Elbows group whatever eGroupType is passed.
    ''' </summary>
    Public Shared Sub ChangePipeRule(Doc As Document, PipeType As PipeType, eGroupType As RoutingPreferenceRuleGroupType, SelectedIndexRule As Integer, ElbowType As ChangeElbowType)

        ' The rule objects are held here so they can be added back after the manager's own entries
        ' are removed.
        Dim modifiable As New List(Of RoutingPreferenceRule)
        Dim nbRules As Integer = PipeType.RoutingPreferenceManager.GetNumberOfRules(RoutingPreferenceRuleGroupType.Elbows) ' On recupere le nombre de regles avant suppression

        ' Copies the elbow rules in their current priority order, index 0 first.
        For ruleIndex As Integer = 0 To (nbRules - 1)
            modifiable.Add(PipeType.RoutingPreferenceManager.GetRule(RoutingPreferenceRuleGroupType.Elbows, ruleIndex))
        Next

        ' Inverse swaps the first two rules: for [A,B,C] Reverse(0,2) gives [B,A,C]; it needs at
        ' least two rules in the list.
        If ElbowType = ChangeElbowType.Inverse Then
            modifiable.Reverse(0, 2)
        Else
            ' Any other choice promotes the selected rule to the top and keeps the others in
            ' order: [A,B,C,D] with SelectedIndexRule 2 becomes [C,A,B,D]. SelectedIndexRule is
            ' 0-based here and must be below nbRules.
            Dim temp As RoutingPreferenceRule = modifiable(SelectedIndexRule)
            modifiable.RemoveAt(SelectedIndexRule)
            modifiable.Insert(0, temp)
        End If

        ' Index 0 is removed each time because every removal shifts the remaining rules down; the
        ' loop runs nbRules times, the count read from Elbows.
        For index As Integer = 0 To (nbRules - 1) ' On supprime les regles
            PipeType.RoutingPreferenceManager.RemoveRule(eGroupType, 0)
        Next

        ' AddRule without an index appends, so the rules return in list order and the list's first
        ' item becomes the top-priority rule.
        For ruleIndex As Integer = 0 To (modifiable.Count - 1)
            PipeType.RoutingPreferenceManager.AddRule(eGroupType, modifiable(ruleIndex)) ' On replace les regles
        Next

    End Sub


    ''' <summary>
    ''' Swaps the first two elbow rules when the requested kind differs from the kind of the current
    ''' first elbow, or always for Inverse. It reads Elbows rules 0 and 1 directly, so that group
    ''' must hold at least two rules, and rule 0's part must be a FamilySymbol for the kind lookup.
    ''' </summary>
    Shared Sub ChangePipesRules(Doc As Document, PipeType As PipeType, eGroupType As RoutingPreferenceRuleGroupType, SelectedIndex As Integer, SelectedElbow As PipeFittingItem, ElbowType As ChangeElbowType)
        Dim modifiable As New List(Of RoutingPreferenceRule)

        For ruleIndex As Integer = 0 To (PipeType.RoutingPreferenceManager.GetNumberOfRules(RoutingPreferenceRuleGroupType.Elbows) - 1)
            modifiable.Add(PipeType.RoutingPreferenceManager.GetRule(RoutingPreferenceRuleGroupType.Elbows, ruleIndex))
        Next

        ' rule0 and rule1 are kept because the swap below removes them from the manager and adds
        ' these same objects back.
        Dim rule0 As RoutingPreferenceRule = PipeType.RoutingPreferenceManager.GetRule(RoutingPreferenceRuleGroupType.Elbows, 0)
        Dim Id As ElementId = rule0.MEPPartId
        Dim TypeName As String = GetFamilyNameById(Doc, Id)
        ' The kind of the current first elbow decides whether a swap is needed; GetPipeTypeElbows
        ' reports Elbow when the family has no TypeElbow value.
        Dim eType As TypeElbow = GetPipeTypeElbows(Doc, Id)
        Dim rule1 As RoutingPreferenceRule = PipeType.RoutingPreferenceManager.GetRule(RoutingPreferenceRuleGroupType.Elbows, 1)
        TypeName = GetFamilyNameById(Doc, rule1.MEPPartId)
        Dim secondElbowType As TypeElbow = GetPipeTypeElbows(Doc, rule1.MEPPartId)
        Dim Invert As Boolean

        ' Requesting Elbow while the first rule is an Arch, or Arch while it is an Elbow, marks a
        ' swap; when the first rule already matches the request the order stays as it is.
        If ElbowType = ChangeElbowType.Elbow And eType = TypeElbow.Arch Then
            modifiable.Reverse(0, 1)
            Invert = True
        End If

        If ElbowType = ChangeElbowType.Arch And eType = TypeElbow.Elbow Then
            modifiable.Reverse(0, 1)
            Invert = True
        End If

        'Inverse type of coude
        If ElbowType = ChangeElbowType.Inverse Then
            modifiable.Reverse(0, 1)
            Invert = True
        End If

        ' Other leaves the order untouched.
        If ElbowType = ChangeElbowType.Other Then
            Invert = False
        End If

        ' Any exception raised during the swap is caught and discarded, so the caller gets no
        ' signal, and if a later call fails the group keeps whatever removals already happened.
        Try
            If Invert = True Then
                ' Two removals at index 0 take out the first two rules; then rule1 is inserted at
                ' 0 and rule0 at 1. With [A,B,C]: [C], then [B,C], then [B,A,C].
                PipeType.RoutingPreferenceManager.RemoveRule(eGroupType, 0)
                PipeType.RoutingPreferenceManager.RemoveRule(eGroupType, 0)
                PipeType.RoutingPreferenceManager.AddRule(eGroupType, rule1, 0)
                PipeType.RoutingPreferenceManager.AddRule(eGroupType, rule0, 1)
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Walks every rule of every RoutingPreferenceRuleGroupType of the pipe type and resolves the
    ''' name of each rule's part.
    ''' </summary>
    Public Shared Sub GetPipeRoutingPreferenceRules(Doc As Document, ePipeType As PipeType)

        Dim _list As Array = System.Enum.GetValues(GetType(RoutingPreferenceRuleGroupType))

        For Each eGroupType As RoutingPreferenceRuleGroupType In _list
            Dim nbRules As Integer = ePipeType.RoutingPreferenceManager.GetNumberOfRules(eGroupType) ' On recupere le nombre de regles

            For ruleIndex As Integer = 0 To (nbRules - 1)
                Dim RoutingRule As RoutingPreferenceRule = ePipeType.RoutingPreferenceManager.GetRule(eGroupType, ruleIndex)

                ' Segment rules point at a segment element rather than a family symbol, so their
                ' name is read from the element itself; other groups go through the family name.
                If eGroupType = RoutingPreferenceRuleGroupType.Segments Then
                    Dim PipeSegmentName As String = GetPipeSegmentNameById(Doc, RoutingRule.MEPPartId)

                Else
                    Dim FamilyName As String = GetFamilyNameById(Doc, RoutingRule.MEPPartId)

                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns True when at least one rule of the group points at a family symbol whose family name
    ''' equals Name, compared without regard to case under Option Compare Text; all rules are
    ''' scanned even after a match.
    ''' </summary>
    Public Shared Function ExistPipeRule(doc As Document, routingPreferenceManager As RoutingPreferenceManager, groupType As RoutingPreferenceRuleGroupType, Name As String) As Boolean
        Dim ExistRule As Boolean = False
        Dim Rules As Integer = routingPreferenceManager.GetNumberOfRules(groupType)
        For index As Integer = 0 To Rules - 1
            Dim rule As RoutingPreferenceRule = routingPreferenceManager.GetRule(groupType, index)
            ' Rules with no part id are skipped before the element lookup; ids that resolve to
            ' something other than a FamilySymbol, such as a segment, are skipped by the TryCast.
            If rule.MEPPartId <> ElementId.InvalidElementId Then
                Dim SymbolFamily As FamilySymbol = TryCast(doc.GetElement(rule.MEPPartId), FamilySymbol)
                If SymbolFamily IsNot Nothing Then
                    Dim currentFamilyName As String = SymbolFamily.Family.Parameter(BuiltInParameter.SYMBOL_FAMILY_NAME_PARAM).AsString()
                    Dim CName As String = GetFamilyNameById(doc, rule.MEPPartId)
                    If CName = Name Then
                        ExistRule = True
                    End If
                End If
            End If
        Next
        Return ExistRule
    End Function


    ''' <summary>
    ''' Returns the last segment whose name contains SelSegmentName, or Nothing when none does.
    ''' String.Contains ignores Option Compare Text, so this match is case-sensitive, and an empty
    ''' SelSegmentName matches every name and yields the last segment.
    ''' </summary>
    Public Shared Function GetPipeSegment(Segments As IEnumerable(Of Segment), SelSegmentName As String) As PipeSegment

        Dim Selsegment As PipeSegment = Nothing

        If Segments.Count > 0 Then

            ' The loop converts each Segment to PipeSegment, so a segment of another kind raises
            ' an InvalidCastException; later matches overwrite earlier ones.
            For Each pipeSeg As PipeSegment In Segments
                If pipeSeg.Name.Contains(SelSegmentName) Then
                    Selsegment = pipeSeg
                End If
            Next
        End If

        Return Selsegment

    End Function


    ''' <summary>
    ''' Names a segment rule's part; the id must resolve to an element, since a missing element
    ''' gives Nothing and reading Name then throws.
    ''' </summary>
    Public Shared Function GetPipeSegmentNameById(doc As Document, SegmentId As ElementId) As String

        Return doc.GetElement(SegmentId).Name

    End Function


    ''' <summary>
    ''' Concatenates the per-type results in the enumeration order of pipeTypes, so the items of one
    ''' pipe type stay together and keep their rule order.
    ''' </summary>
    Public Shared Function GetPipeElbowsInGroupIdType(doc As Document, pipeTypes As IEnumerable(Of PipeType), eGroupType As RoutingPreferenceRuleGroupType, CanBeUsedFor_Filter As CanBeUsedFor) As List(Of ElbowIdTypeItem)

        Dim Elbows As New List(Of ElbowIdTypeItem)

        For Each PipeType As PipeType In pipeTypes
            Elbows.AddRange(GetPipeElbowsInGroupIdType(doc, PipeType, eGroupType, CanBeUsedFor_Filter))
        Next

        Return Elbows

    End Function

    ''' <summary>
    ''' Builds one ElbowIdTypeItem per rule of the group whose part is a family symbol, carrying
    ''' numeric ids, a preview image, the elbow kind, and the description, model and manufacturer
    ''' parameters, each left empty when the parameter is absent.
    ''' </summary>
    Public Shared Function GetPipeElbowsInGroupIdType(doc As Document, pipeType As PipeType, eGroupType As RoutingPreferenceRuleGroupType, CanBeUsedFor_Filter As CanBeUsedFor) As List(Of ElbowIdTypeItem)

        Dim PipeTypeName As String = doc.GetElement(pipeType.Id).Name
        ' Ids are stored as their Long values, so the items carry plain numbers rather than
        ' ElementId objects.
        Dim PipeTypeId As Long = pipeType.Id.Value()
        Dim Elbows As New List(Of ElbowIdTypeItem)

        Dim nbRules As Integer = pipeType.RoutingPreferenceManager.GetNumberOfRules(eGroupType) ' On recupere le nombre de regles
        If nbRules > 0 Then
            Dim ruleIndex As Integer = 0

            For ruleIndex = 0 To (nbRules - 1)

                Dim RoutingRule As RoutingPreferenceRule = pipeType.RoutingPreferenceManager.GetRule(eGroupType, ruleIndex)

                If eGroupType = RoutingPreferenceRuleGroupType.Segments Then
                    Dim PipeSegmentName As String = GetPipeSegmentNameById(doc, RoutingRule.MEPPartId)
                Else
                    Dim FamilyName As String = GetFamilyNameById(doc, RoutingRule.MEPPartId)
                End If

                Dim FamilySymbol As FamilySymbol = Nothing
                Dim RuleItem As ElbowIdTypeItem = New ElbowIdTypeItem()

                ' Parts that are not family symbols, including segment ids in the Segments group,
                ' produce no item.
                FamilySymbol = TryCast(doc.GetElement(RoutingRule.MEPPartId), FamilySymbol)

                If FamilySymbol IsNot Nothing Then

                    Dim param As Parameter = Nothing
                    ' Each built-in parameter is read only when present; a missing one leaves its
                    ' field as an empty string.
                    param = FamilySymbol.Parameter(BuiltInParameter.ALL_MODEL_DESCRIPTION)
                    Dim description As String = String.Empty
                    If param IsNot Nothing Then
                        description = param.AsString()
                    End If

                    param = FamilySymbol.Parameter(BuiltInParameter.ALL_MODEL_MODEL)
                    Dim Modele As String = String.Empty
                    If param IsNot Nothing Then
                        Modele = param.AsString()
                    End If
                    param = FamilySymbol.Parameter(BuiltInParameter.ALL_MODEL_MANUFACTURER)
                    Dim Fabricant As String = String.Empty
                    If param IsNot Nothing Then
                        Fabricant = param.AsString()
                    End If

                    ' The 60x60 preview is converted to a WPF image source, whereas the
                    ' PipeElbowItem builders keep the bitmap itself.
                    RuleItem.Image = FamilySymbol.GetPreviewImage(New Size(60, 60)).ToImageSource

                    RuleItem.IdElbow = FamilySymbol.Id.Value()
                    RuleItem.IdPipe = PipeTypeId
                    RuleItem.TypeElbow = GetPipeTypeElbows(doc, RoutingRule.MEPPartId)
                    RuleItem.Description = description
                    RuleItem.Model = Modele
                    RuleItem.Fabricant = Fabricant

                    RuleItem.Filter = PipeTypeName
                    ' IndexRule here is 1-based (rule 0 is stored as 1), unlike the PipeElbowItem
                    ' builders, which store the 0-based index; code that passes it back to the
                    ' manager has to subtract one.
                    RuleItem.IndexRule = ruleIndex + 1

                    ' A family without a CanBeUsedFor parameter is always listed; otherwise its
                    ' integer value is a bit set that must contain every bit of the filter.
                    Dim Para As Parameter = FindParaByName(FamilySymbol.Parameters, "CanBeUsedFor")
                    If Para Is Nothing Then
                        Elbows.Add(RuleItem)
                    Else
                        Dim value As Integer = Para.AsInteger()

                        ' Keeps the item only when all filter bits are set in the family's value:
                        ' filter 2 with value 3 gives 2 And 3 = 2 and passes, with value 1 gives 0
                        ' and fails; a filter of 0 passes every family.
                        If (CType(CanBeUsedFor_Filter, Integer) And value) = CType(CanBeUsedFor_Filter, Integer) Then
                            Elbows.Add(RuleItem)
                        End If

                    End If

                End If

            Next

        End If

        Return Elbows

    End Function

    ''' <summary>
    ''' Filterless overload: lists every family-symbol rule of the group as a PipeElbowItem tagged
    ''' with the pipe type name, with no CanBeUsedFor check.
    ''' </summary>
    Public Shared Function GetPipeElbowsInGroupType(doc As Document, PipeType As PipeType, eGroupType As RoutingPreferenceRuleGroupType) As List(Of PipeElbowItem)

        ' The pipe type's name serves both as the item's constructor argument and as its
        ' PipeTypeName.
        Dim Filter As String = doc.GetElement(PipeType.Id).Name

        Dim Elbows As New List(Of PipeElbowItem)

        Dim nbRules As Integer = PipeType.RoutingPreferenceManager.GetNumberOfRules(eGroupType) ' On recupere le nombre de regles

        If nbRules > 0 Then

            Dim ruleIndex As Integer = 0

            For ruleIndex = 0 To (nbRules - 1)


                Dim RoutingRule As RoutingPreferenceRule = PipeType.RoutingPreferenceManager.GetRule(eGroupType, ruleIndex)

                If eGroupType = RoutingPreferenceRuleGroupType.Segments Then
                    Dim PipeSegmentName As String = GetPipeSegmentNameById(doc, RoutingRule.MEPPartId)
                Else
                    Dim FamilyName As String = GetFamilyNameById(doc, RoutingRule.MEPPartId)
                End If

                Dim FamilySymbol As FamilySymbol = Nothing
                Dim RuleItem As PipeElbowItem = New PipeElbowItem(Filter)


                ' Rules whose part is not a FamilySymbol are dropped, so the IndexRule values in
                ' the result can have gaps.
                FamilySymbol = TryCast(doc.GetElement(RoutingRule.MEPPartId), FamilySymbol)
                If FamilySymbol IsNot Nothing Then
                    Dim param As Parameter = FamilySymbol.Parameter(BuiltInParameter.ALL_MODEL_DESCRIPTION)
                    Dim description As String = String.Empty
                    If param IsNot Nothing Then
                        description = param.AsString()
                    End If

                    Dim Image As Image
                    ' Image and ImageBitmap come from two separate GetPreviewImage calls of the
                    ' same 60x60 size.
                    Image = FamilySymbol.GetPreviewImage(New Size(60, 60))

                    RuleItem.Key = FamilySymbol.FamilyName
                    ' IndexRule is the 0-based position in the manager's group, usable directly
                    ' with GetRule or RemoveRule.
                    RuleItem.IndexRule = ruleIndex
                    RuleItem.GroupType = eGroupType
                    RuleItem.GroupTypeName = eGroupType.ToString
                    RuleItem.PipeTypeName = Filter
                    RuleItem.FamilySymbol = FamilySymbol
                    RuleItem.ElementId = FamilySymbol.Id
                    RuleItem.FamilyName = FamilySymbol.FamilyName
                    RuleItem.Name = FamilySymbol.Name
                    RuleItem.Description = description
                    RuleItem.MEPPartId = RoutingRule.MEPPartId
                    RuleItem.Image = Image
                    RuleItem.ImageBitmap = FamilySymbol.GetPreviewImage(New Size(60, 60))
                    ' Elbow kind from the family's TypeElbow parameter, Elbow when that parameter
                    ' is missing or unset.
                    RuleItem.TypeElbow = GetPipeTypeElbows(doc, RoutingRule.MEPPartId)
                    Elbows.Add(RuleItem)

                End If

            Next

        End If

        Return Elbows

    End Function

    ''' <summary>
    ''' Same item construction as the overload above, followed by the CanBeUsedFor bit test before
    ''' an item is added.
    ''' </summary>
    Public Shared Function GetPipeElbowsInGroupType(doc As Document, pipeType As PipeType, eGroupType As RoutingPreferenceRuleGroupType, CanBeUsedFor_Filter As CanBeUsedFor) As List(Of PipeElbowItem)

        Dim Filter As String = doc.GetElement(pipeType.Id).Name

        Dim Elbows As New List(Of PipeElbowItem)

        Dim nbRules As Integer = pipeType.RoutingPreferenceManager.GetNumberOfRules(eGroupType) ' On recupere le nombre de regles

        If nbRules > 0 Then

            Dim ruleIndex As Integer = 0

            For ruleIndex = 0 To (nbRules - 1)


                Dim RoutingRule As RoutingPreferenceRule = pipeType.RoutingPreferenceManager.GetRule(eGroupType, ruleIndex)

                If eGroupType = RoutingPreferenceRuleGroupType.Segments Then
                    Dim PipeSegmentName As String = GetPipeSegmentNameById(doc, RoutingRule.MEPPartId)
                Else
                    Dim FamilyName As String = GetFamilyNameById(doc, RoutingRule.MEPPartId)
                End If

                Dim FamilySymbol As FamilySymbol = Nothing
                Dim RuleItem As PipeElbowItem = New PipeElbowItem(Filter)


                FamilySymbol = TryCast(doc.GetElement(RoutingRule.MEPPartId), FamilySymbol)
                If FamilySymbol IsNot Nothing Then
                    Dim param As Parameter = FamilySymbol.Parameter(BuiltInParameter.ALL_MODEL_DESCRIPTION)
                    Dim description As String = String.Empty
                    If param IsNot Nothing Then
                        description = param.AsString()
                    End If

                    Dim Image As Image
                    Image = FamilySymbol.GetPreviewImage(New Size(60, 60))


                    RuleItem.Key = FamilySymbol.FamilyName
                    RuleItem.IndexRule = ruleIndex
                    RuleItem.GroupType = eGroupType
                    RuleItem.GroupTypeName = eGroupType.ToString
                    RuleItem.PipeTypeName = Filter
                    RuleItem.FamilySymbol = FamilySymbol
                    RuleItem.ElementId = FamilySymbol.Id
                    RuleItem.FamilyName = FamilySymbol.FamilyName
                    RuleItem.Name = FamilySymbol.Name
                    RuleItem.Description = description
                    RuleItem.MEPPartId = RoutingRule.MEPPartId
                    RuleItem.Image = Image
                    RuleItem.ImageBitmap = FamilySymbol.GetPreviewImage(New Size(60, 60))
                    RuleItem.TypeElbow = GetPipeTypeElbows(doc, RoutingRule.MEPPartId)



                    ' Same test as in the ElbowIdTypeItem builder: the item is kept when the
                    ' parameter is missing or when (filter And value) equals the filter.
                    Dim Para As Parameter = FindParaByName(FamilySymbol.Parameters, "CanBeUsedFor")
                    If Para Is Nothing Then
                        Elbows.Add(RuleItem)
                    Else
                        Dim Value As Integer = Para.AsInteger()

                        If (CType(CanBeUsedFor_Filter, Integer) And Value) = CType(CanBeUsedFor_Filter, Integer) Then
                            Elbows.Add(RuleItem)
                        End If

                    End If

                End If

            Next

        End If

        Return Elbows

    End Function

    ''' <summary>
    ''' Reads the integer TypeElbow parameter of the part's family symbol and converts it to the
    ''' enum, falling back to Elbow when the parameter is missing or has no value. MEPPartId must
    ''' resolve to a FamilySymbol; otherwise the TryCast yields Nothing and reading Parameters
    ''' throws.
    ''' </summary>
    Public Shared Function GetPipeTypeElbows(ByVal Doc As Document, ByVal MEPPartId As ElementId) As TypeElbow
        Dim TypeEL As TypeElbow = TypeElbow.Elbow
        Dim Para As Parameter = FindParaByName(TryCast(Doc.GetElement(MEPPartId), FamilySymbol).Parameters, "TypeElbow")
        If Not Para Is Nothing AndAlso Para.HasValue Then
            ' The integer is converted to the enum without a range check, so a value with no
            ' matching member is kept as that number.
            TypeEL = Para.AsInteger()
        End If
        Return TypeEL
    End Function

    ''' <summary>
    ''' Returns the symbol of the top-priority elbow rule of the pipe's type, or Nothing when that
    ''' part is not a FamilySymbol; the Elbows group must hold at least one rule for index 0 to
    ''' exist.
    ''' </summary>
    Public Shared Function GetPipeFirstElbow(Doc As Document, ePipe As Pipe) As FamilySymbol
        Dim fs As FamilySymbol = Nothing
        Dim RoutingRule As RoutingPreferenceRule = ePipe.PipeType.RoutingPreferenceManager.GetRule(RoutingPreferenceRuleGroupType.Elbows, 0)
        fs = TryCast(Doc.GetElement(RoutingRule.MEPPartId), FamilySymbol)
        Return fs
    End Function

    ''' <summary>
    ''' Tee counterpart of the filtered elbow builder: lists the family-symbol rules of the group as
    ''' PipeTeeItem objects with their TypeTee kind and applies the same CanBeUsedFor bit test.
    ''' </summary>
    Public Shared Function GetPipeTeeInGroupType(doc As Document, PipeType As PipeType, eGroupType As RoutingPreferenceRuleGroupType, CanBeUsedFor_Filter As CanBeUsedFor) As List(Of PipeTeeItem)

        Dim Filter As String = doc.GetElement(PipeType.Id).Name

        Dim Tees As New List(Of PipeTeeItem)

        Dim nbRules As Integer = PipeType.RoutingPreferenceManager.GetNumberOfRules(eGroupType) ' On recupere le nombre de regles

        If nbRules > 0 Then

            Dim ruleIndex As Integer = 0

            For ruleIndex = 0 To (nbRules - 1)


                Dim RoutingRule As RoutingPreferenceRule = PipeType.RoutingPreferenceManager.GetRule(eGroupType, ruleIndex)

                If eGroupType = RoutingPreferenceRuleGroupType.Segments Then
                    Dim PipeSegmentName As String = GetPipeSegmentNameById(doc, RoutingRule.MEPPartId)
                Else
                    Dim FamilyName As String = GetFamilyNameById(doc, RoutingRule.MEPPartId)

                End If

                Dim FamilySymbol As FamilySymbol = Nothing
                Dim RuleItem As PipeTeeItem = New PipeTeeItem(Filter)


                FamilySymbol = TryCast(doc.GetElement(RoutingRule.MEPPartId), FamilySymbol)
                If FamilySymbol IsNot Nothing Then
                    Dim param As Parameter = FamilySymbol.Parameter(BuiltInParameter.ALL_MODEL_DESCRIPTION)
                    Dim description As String = String.Empty
                    If param IsNot Nothing Then
                        description = param.AsString()
                    End If

                    Dim Image As Image
                    Image = FamilySymbol.GetPreviewImage(New Size(60, 60))


                    RuleItem.Key = FamilySymbol.FamilyName
                    ' 0-based, like the PipeElbowItem builders.
                    RuleItem.IndexRule = ruleIndex
                    RuleItem.GroupType = eGroupType
                    RuleItem.GroupTypeName = eGroupType.ToString
                    RuleItem.PipeTypeName = Filter
                    RuleItem.FamilySymbol = FamilySymbol
                    RuleItem.ElementId = FamilySymbol.Id
                    RuleItem.FamilyName = FamilySymbol.FamilyName
                    RuleItem.Name = FamilySymbol.Name
                    RuleItem.Description = description
                    RuleItem.MEPPartId = RoutingRule.MEPPartId
                    RuleItem.Image = Image
                    RuleItem.ImageBitmap = FamilySymbol.GetPreviewImage(New Size(60, 60))
                    RuleItem.TypeTee = GetPipeTypeTees(doc, RoutingRule.MEPPartId)


                    Dim Para As Parameter = FindParaByName(FamilySymbol.Parameters, "CanBeUsedFor")
                    If Para Is Nothing Then
                        Tees.Add(RuleItem)
                    Else
                        Dim Value As Integer = Para.AsInteger()

                        If (CType(CanBeUsedFor_Filter, Integer) And Value) = CType(CanBeUsedFor_Filter, Integer) Then
                            Tees.Add(RuleItem)
                        End If

                    End If


                End If

            Next

        End If

        Return Tees

    End Function

    ''' <summary>
    ''' Defaults to Standard when TypeTee is absent or empty; like GetPipeTypeElbows it needs the id
    ''' to resolve to a FamilySymbol.
    ''' </summary>
    Private Shared Function GetPipeTypeTees(ByVal Doc As Document, ByVal MEPPartId As ElementId) As TypeTee
        Dim TypeEL As TypeTee = TypeTee.Standard
        Dim Para As Parameter = FindParaByName(TryCast(Doc.GetElement(MEPPartId), FamilySymbol).Parameters, "TypeTee")
        If Not Para Is Nothing AndAlso Para.HasValue Then
            TypeEL = Para.AsInteger()
        End If
        Return TypeEL
    End Function

    ''' <summary>
    ''' Top-priority rule of the Junctions group; the group must hold at least one rule.
    ''' </summary>
    Public Shared Function GetPipeFirstTee(Doc As Document, ePipe As Pipe) As FamilySymbol
        Dim fs As FamilySymbol = Nothing
        Dim RoutingRule As RoutingPreferenceRule = ePipe.PipeType.RoutingPreferenceManager.GetRule(RoutingPreferenceRuleGroupType.Junctions, 0)
        fs = TryCast(Doc.GetElement(RoutingRule.MEPPartId), FamilySymbol)
        Return fs
    End Function

    ''' <summary>
    ''' Cross counterpart of the filtered elbow builder, producing PipeCrossItem objects with their
    ''' TypeCross kind under the same CanBeUsedFor bit test.
    ''' </summary>
    Public Shared Function GetPipeCrossInGroupType(doc As Document, pipeType As PipeType, eGroupType As RoutingPreferenceRuleGroupType, CanBeUsedFor_Filter As CanBeUsedFor) As List(Of PipeCrossItem)

        Dim Filter As String = doc.GetElement(pipeType.Id).Name

        Dim Crosss As New List(Of PipeCrossItem)

        Dim nbRules As Integer = pipeType.RoutingPreferenceManager.GetNumberOfRules(eGroupType) ' On recupere le nombre de regles

        If nbRules > 0 Then

            Dim ruleIndex As Integer = 0

            For ruleIndex = 0 To (nbRules - 1)


                Dim RoutingRule As RoutingPreferenceRule = pipeType.RoutingPreferenceManager.GetRule(eGroupType, ruleIndex)

                If eGroupType = RoutingPreferenceRuleGroupType.Segments Then
                    Dim PipeSegmentName As String = GetPipeSegmentNameById(doc, RoutingRule.MEPPartId)
                Else
                    Dim FamilyName As String = GetFamilyNameById(doc, RoutingRule.MEPPartId)

                End If

                Dim FamilySymbol As FamilySymbol = Nothing
                Dim RuleItem As PipeCrossItem = New PipeCrossItem(Filter)


                FamilySymbol = TryCast(doc.GetElement(RoutingRule.MEPPartId), FamilySymbol)
                If FamilySymbol IsNot Nothing Then
                    Dim param As Parameter = FamilySymbol.Parameter(BuiltInParameter.ALL_MODEL_DESCRIPTION)
                    Dim description As String = String.Empty
                    If param IsNot Nothing Then
                        description = param.AsString()
                    End If

                    Dim Image As Image
                    Image = FamilySymbol.GetPreviewImage(New Size(60, 60))


                    RuleItem.Key = FamilySymbol.FamilyName
                    RuleItem.IndexRule = ruleIndex
                    RuleItem.GroupType = eGroupType
                    RuleItem.GroupTypeName = eGroupType.ToString
                    RuleItem.PipeTypeName = Filter
                    RuleItem.FamilySymbol = FamilySymbol
                    RuleItem.ElementId = FamilySymbol.Id
                    RuleItem.FamilyName = FamilySymbol.FamilyName
                    RuleItem.Name = FamilySymbol.Name
                    RuleItem.Description = description
                    RuleItem.MEPPartId = RoutingRule.MEPPartId
                    RuleItem.Image = Image
                    RuleItem.ImageBitmap = FamilySymbol.GetPreviewImage(New Size(60, 60))
                    RuleItem.TypeCross = GetPipeTypeCrosss(doc, RoutingRule.MEPPartId)


                    Dim Para As Parameter = FindParaByName(FamilySymbol.Parameters, "CanBeUsedFor")
                    If Para Is Nothing Then
                        Crosss.Add(RuleItem)
                    Else
                        Dim Value As Integer = Para.AsInteger()

                        If (CType(CanBeUsedFor_Filter, Integer) And Value) = CType(CanBeUsedFor_Filter, Integer) Then
                            Crosss.Add(RuleItem)
                        End If

                    End If


                End If

            Next

        End If

        Return Crosss

    End Function

    ''' <summary>
    ''' Defaults to Standard when TypeCross is absent or empty; the id must resolve to a
    ''' FamilySymbol.
    ''' </summary>
    Private Shared Function GetPipeTypeCrosss(ByVal Doc As Document, ByVal MEPPartId As ElementId) As TypeCross
        Dim TypeEL As TypeCross = TypeCross.Standard
        Dim Para As Parameter = FindParaByName(TryCast(Doc.GetElement(MEPPartId), FamilySymbol).Parameters, "TypeCross")
        If Not Para Is Nothing AndAlso Para.HasValue Then
            TypeEL = Para.AsInteger()
        End If
        Return TypeEL
    End Function

    ''' <summary>
    ''' Top-priority rule of the Crosses group; the group must hold at least one rule.
    ''' </summary>
    Public Shared Function GetPipeFirstCross(Doc As Document, ePipe As Pipe) As FamilySymbol
        Dim fs As FamilySymbol = Nothing
        Dim RoutingRule As RoutingPreferenceRule = ePipe.PipeType.RoutingPreferenceManager.GetRule(RoutingPreferenceRuleGroupType.Crosses, 0)
        fs = TryCast(Doc.GetElement(RoutingRule.MEPPartId), FamilySymbol)
        Return fs
    End Function


    ''' <summary>
    ''' Union counterpart of the filtered elbow builder, producing PipeUnionItem objects with their
    ''' TypeUnion kind under the same CanBeUsedFor bit test.
    ''' </summary>
    Public Shared Function GetPipeUnionInGroupType(doc As Document, PipeType As PipeType, eGroupType As RoutingPreferenceRuleGroupType, CanBeUsedFor_Filter As CanBeUsedFor) As List(Of PipeUnionItem)

        Dim Filter As String = doc.GetElement(PipeType.Id).Name

        Dim Unions As New List(Of PipeUnionItem)

        Dim nbRules As Integer = PipeType.RoutingPreferenceManager.GetNumberOfRules(eGroupType) ' On recupere le nombre de regles

        If nbRules > 0 Then

            Dim ruleIndex As Integer = 0

            For ruleIndex = 0 To (nbRules - 1)


                Dim RoutingRule As RoutingPreferenceRule = PipeType.RoutingPreferenceManager.GetRule(eGroupType, ruleIndex)

                If eGroupType = RoutingPreferenceRuleGroupType.Segments Then
                    Dim PipeSegmentName As String = GetPipeSegmentNameById(doc, RoutingRule.MEPPartId)
                Else
                    Dim FamilyName As String = GetFamilyNameById(doc, RoutingRule.MEPPartId)

                End If

                Dim FamilySymbol As FamilySymbol = Nothing
                Dim RuleItem As PipeUnionItem = New PipeUnionItem(Filter)


                FamilySymbol = TryCast(doc.GetElement(RoutingRule.MEPPartId), FamilySymbol)
                If FamilySymbol IsNot Nothing Then
                    Dim param As Parameter = FamilySymbol.Parameter(BuiltInParameter.ALL_MODEL_DESCRIPTION)
                    Dim description As String = String.Empty
                    If param IsNot Nothing Then
                        description = param.AsString()
                    End If

                    Dim Image As Image
                    Image = FamilySymbol.GetPreviewImage(New Size(60, 60))


                    RuleItem.Key = FamilySymbol.FamilyName
                    RuleItem.IndexRule = ruleIndex
                    RuleItem.GroupType = eGroupType
                    RuleItem.GroupTypeName = eGroupType.ToString
                    RuleItem.PipeTypeName = Filter
                    RuleItem.FamilySymbol = FamilySymbol
                    RuleItem.ElementId = FamilySymbol.Id
                    RuleItem.FamilyName = FamilySymbol.FamilyName
                    RuleItem.Name = FamilySymbol.Name
                    RuleItem.Description = description
                    RuleItem.MEPPartId = RoutingRule.MEPPartId
                    RuleItem.Image = Image
                    RuleItem.ImageBitmap = FamilySymbol.GetPreviewImage(New Size(60, 60))
                    RuleItem.TypeUnion = GetPipeTypeUnions(doc, RoutingRule.MEPPartId)


                    Dim Para As Parameter = FindParaByName(FamilySymbol.Parameters, "CanBeUsedFor")
                    If Para Is Nothing Then
                        Unions.Add(RuleItem)
                    Else
                        Dim Value As Integer = Para.AsInteger()

                        If (CType(CanBeUsedFor_Filter, Integer) And Value) = CType(CanBeUsedFor_Filter, Integer) Then
                            Unions.Add(RuleItem)
                        End If

                    End If


                End If

            Next

        End If

        Return Unions

    End Function

    ''' <summary>
    ''' Defaults to Standard when TypeUnion is absent or empty; the id must resolve to a
    ''' FamilySymbol.
    ''' </summary>
    Private Shared Function GetPipeTypeUnions(ByVal Doc As Document, ByVal MEPPartId As ElementId) As TypeUnion
        Dim TypeEL As TypeUnion = TypeUnion.Standard
        Dim Para As Parameter = FindParaByName(TryCast(Doc.GetElement(MEPPartId), FamilySymbol).Parameters, "TypeUnion")
        If Not Para Is Nothing AndAlso Para.HasValue Then
            TypeEL = Para.AsInteger()
        End If
        Return TypeEL
    End Function

    ''' <summary>
    ''' Top-priority rule of the Unions group; the group must hold at least one rule.
    ''' </summary>
    Public Shared Function GetPipeFirstUnion(Doc As Document, ePipe As Pipe) As FamilySymbol
        Dim fs As FamilySymbol = Nothing
        Dim RoutingRule As RoutingPreferenceRule = ePipe.PipeType.RoutingPreferenceManager.GetRule(RoutingPreferenceRuleGroupType.Unions, 0)
        fs = TryCast(Doc.GetElement(RoutingRule.MEPPartId), FamilySymbol)
        Return fs
    End Function

    ''' <summary>
    ''' Collects every PipeType in the document; the class filter guarantees that the Cast succeeds.
    ''' The collector runs once at ToElements, while the Cast is lazy and is repeated each time the
    ''' result is enumerated.
    ''' </summary>
    Public Shared Function GetAllPipeTypes(ByVal Doc As Document) As IEnumerable(Of PipeType)
        Dim pipeTypeFilter As New ElementClassFilter(GetType(PipeType))

        ' récupérer tous les types de réseaux du projet
        Dim fecPipeTypes As New FilteredElementCollector(Doc)
        fecPipeTypes.WherePasses(pipeTypeFilter)

        Return fecPipeTypes.ToElements().Cast(Of PipeType)()
    End Function

    ''' <summary>
    ''' Returns the last pipe type enumerated, or Nothing for an empty sequence, since FoundPipeType
    ''' is overwritten on every pass. Along the way it resolves every rule part and every segment's
    ''' sizes, so a rule pointing at a missing element raises an exception here.
    ''' </summary>
    Public Shared Function GetPipeType(doc As Document, PipeTypes As IEnumerable(Of PipeType)) As PipeType

        Dim FoundPipeType As PipeType = Nothing

        If PipeTypes.Count > 0 Then

            For Each PipeT As PipeType In PipeTypes

                FoundPipeType = PipeT

                Dim eRoutingManager As RoutingPreferenceManager = PipeT.RoutingPreferenceManager

                GetPipeRoutingPreferenceRules(doc, PipeT)

                For routtingRuleIdx As Integer = 0 To eRoutingManager.GetNumberOfRules(RoutingPreferenceRuleGroupType.Segments) - 1
                    Dim routtingRule As RoutingPreferenceRule = eRoutingManager.GetRule(RoutingPreferenceRuleGroupType.Segments, routtingRuleIdx)

                    ' Segment rules are taken to point at Segment elements; the implicit
                    ' conversion fails for any other element type.
                    Dim ps As Segment = doc.GetElement(routtingRule.MEPPartId)

                    ' GetSizes returns the enumeration of available nominal sizes for this segment, in
                    ' project units
                    For Each size As MEPSize In ps.GetSizes()
                    Next

                Next

            Next

        End If

        Return FoundPipeType

    End Function

    ''' <summary>
    ''' Wraps each pipe type in a PipeTypeItem holding its name, its Long id and a 60x60 preview
    ''' bitmap; an empty input gives an empty list.
    ''' </summary>
    Public Shared Function ListPipesType(Doc As Document, PipeTypes As IEnumerable(Of PipeType)) As List(Of PipeTypeItem)

        Dim ItemList As New List(Of PipeTypeItem)

        If PipeTypes.Count > 0 Then

            For Each PipeT As PipeType In PipeTypes

                Dim ePipeTypeItem As New PipeTypeItem(PipeT)

                With ePipeTypeItem
                    Dim Element As Element = Doc.GetElement(PipeT.Id)
                    Dim ElementType = TryCast(Doc.GetElement(PipeT.Id), ElementType)
                    .PipeTypeName = Element.Name
                    .Id = PipeT.Id.Value
                    ' The preview is set only when the element is an ElementType; otherwise Image
                    ' is left unset.
                    If ElementType IsNot Nothing Then
                        .Image = ElementType.GetPreviewImage(New Size(60, 60))
                    End If


                End With

                ItemList.Add(ePipeTypeItem)
            Next

        End If

        Return ItemList

    End Function

    ''' <summary>
    ''' Like ListPipesType, but returns PipeIdTypeItem objects with a WPF image source, the
    ''' Description, Modèle and Fabricant values, and the caller's Filter text on every item.
    ''' </summary>
    Public Shared Function ListIdPipesType(Doc As Document, PipeTypes As IEnumerable(Of PipeType), Filter As String) As List(Of PipeIdTypeItem)

        Dim ItemList As New List(Of PipeIdTypeItem)
        Dim AsValue As Boolean = False 'Not exploité

        If PipeTypes.Count > 0 Then

            For Each PipeT As PipeType In PipeTypes

                Dim ePipeTypeItem As New PipeIdTypeItem()

                With ePipeTypeItem
                    Dim Element As Element = Doc.GetElement(PipeT.Id)
                    Dim ElementType = TryCast(Doc.GetElement(PipeT.Id), ElementType)
                    .PipeTypeName = Element.Name
                    .Id = PipeT.Id.Value
                    If ElementType IsNot Nothing Then
                        .Image = ElementType.GetPreviewImage(New Size(60, 60)).ToImageSource
                    End If

                    ' GetParameterString checks the type first and then the element's own
                    ' parameters, and a name found in neither gives an empty string. AsValue is
                    ' passed by reference and is only ever set to True, so after the first hit it
                    ' stays True.
                    .Description = GetParameterString(Element, ElementType, "Description", AsValue)
                    .Model = GetParameterString(Element, ElementType, "Modèle", AsValue)
                    .Fabricant = GetParameterString(Element, ElementType, "Fabricant", AsValue)
                    .Filter = Filter

                End With

                ItemList.Add(ePipeTypeItem)
            Next

        End If

        Return ItemList

    End Function

    ''' <summary>
    ''' Returns each pipe type from RoutingPreferencePipeBuilder that uses a fitting of family
    ''' NameOfFitting in any non-segment group, compared case-insensitively; each qualifying pipe
    ''' type appears once, in the builder's order.
    ''' </summary>
    Public Shared Function GetAvailablePipeType(doc As Document, NameOfFitting As String, AddinVersion As String) As List(Of PipeType)

        Dim Pipes As New List(Of PipeType)

        'Tout d'abord je recupere les Pipes types de pipes et leurs rules
        Dim PipeBuilder As New RoutingPreferencePipeBuilder(doc, AddinVersion)

        If PipeBuilder.PipeTypes.Count > 0 Then
            For Each PipeType As PipeType In PipeBuilder.PipeTypes


                Dim RoutingManager As RoutingPreferenceManager = PipeType.RoutingPreferenceManager
                Dim LRuleGroups As Array = System.Enum.GetValues(GetType(RoutingPreferenceRuleGroupType))

                ' The loop variable shares the enum type's name; inside the loop
                ' RoutingPreferenceRuleGroupType.Segments still denotes the enum member, so the
                ' test below skips segment rules.
                For Each RoutingPreferenceRuleGroupType As RoutingPreferenceRuleGroupType In LRuleGroups

                    Dim TypeRule As Integer = RoutingManager.GetNumberOfRules(RoutingPreferenceRuleGroupType) ' On recupere le nombre de regles

                    If TypeRule > 0 Then

                        For ruleIndex = 0 To (TypeRule - 1)
                            Dim RoutingRule As RoutingPreferenceRule = PipeType.RoutingPreferenceManager.GetRule(RoutingPreferenceRuleGroupType, ruleIndex)
                            If RoutingPreferenceRuleGroupType <> RoutingPreferenceRuleGroupType.Segments Then
                                If PreferencesUtils.GetFamilyNameById(doc, RoutingRule.MEPPartId) = NameOfFitting Then
                                    ' Contains prevents a duplicate entry when several rules, or
                                    ' several groups, of one pipe type use the fitting.
                                    If Not Pipes.Contains(PipeType) Then
                                        Pipes.Add(PipeType)
                                    End If
                                End If
                            End If
                        Next
                    End If

                Next
            Next

        End If
        PipeBuilder = Nothing

        Return Pipes

    End Function

    ''' <summary>
    ''' eType must not be Nothing, since its LookupParameter is called first; when the type has no
    ''' such parameter, the element's own parameters are searched through FindParaByName. AsString
    ''' is returned unchanged, so a found parameter that does not store text can yield Nothing
    ''' instead of an empty string.
    ''' </summary>
    Private Shared Function GetParameterString(SelectedElement As Element, eType As ElementType, ParameterName As String, ByRef AsValue As Boolean) As String
        Dim valueString As String = String.Empty
        Dim Para As Parameter = eType.LookupParameter(ParameterName)
        Dim elementPara As Parameter
        Dim value2 As String = String.Empty

        If Para IsNot Nothing Then
            AsValue = True
            valueString = Para.AsString()
        Else
            elementPara = FindParaByName(SelectedElement.Parameters, ParameterName)
            If Not elementPara Is Nothing Then
                AsValue = True
                valueString = elementPara.AsString

            End If
        End If
        Return valueString
    End Function

    ''' <summary>
    ''' Returns the name of the piping system type with this id, but only when it is classified
    ''' SupplyHydronic or ReturnHydronic; any other id, including a type of another classification,
    ''' gives an empty string. uidoc is used only to reach its Document.
    ''' </summary>
    Public Shared Function GetSystemPipe(uidoc As UIDocument, Id As ElementId) As String
        Dim Sytemetuyau As String = String.Empty
        Dim doc As Document = uidoc.Document
        Dim systemTypes As IList(Of Element) = New FilteredElementCollector(doc).OfClass(GetType(PipingSystemType)).ToElements()
        For Each systemType As PipingSystemType In systemTypes
            If systemType.SystemClassification = MEPSystemClassification.SupplyHydronic OrElse systemType.SystemClassification = MEPSystemClassification.ReturnHydronic Then
                If Id = systemType.Id Then
                    Sytemetuyau = systemType.Name
                    Exit For
                End If
            End If
        Next
        Return Sytemetuyau
    End Function

    ''' <summary>
    ''' Reverse lookup: returns the id of the first supply or return hydronic system type whose name
    ''' equals SystemName, ignoring case under Option Compare Text, or InvalidElementId when none
    ''' matches. If two such types have names that differ only by case, whichever the collector
    ''' yields first is returned.
    ''' </summary>
    Public Shared Function GetNamedSystemPipe(uidoc As UIDocument, SystemName As String) As ElementId
        Dim Sytemetuyau As ElementId = ElementId.InvalidElementId
        Dim doc As Document = uidoc.Document
        Dim systemTypes As IList(Of Element) = New FilteredElementCollector(doc).OfClass(GetType(PipingSystemType)).ToElements()
        For Each systemType As PipingSystemType In systemTypes
            If systemType.SystemClassification = MEPSystemClassification.SupplyHydronic OrElse systemType.SystemClassification = MEPSystemClassification.ReturnHydronic Then
                If SystemName = systemType.Name Then
                    Sytemetuyau = systemType.Id
                    Exit For
                End If
            End If
        Next
        Return Sytemetuyau
    End Function

End Class
