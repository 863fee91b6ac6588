Option Compare Text

Imports System.Drawing
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.UI
Imports Gravity.Revit.Common
Imports Gravity.WIN.Common
Imports Gravity.WPF


''' <summary>
''' Fournit fonctions liées aux choix des préférences de routages
''' </summary>
Public Class DuctPreferencesUtils
    Inherits PreferencesUtils


    ''' <summary>
    ''' Supprimer un membre
    ''' </summary>
    ''' <remarks>0=segement </remarks>
    Public Sub RemoveDuctRules(DuctType As DuctType, eGroupType As RoutingPreferenceRuleGroupType, Index As Integer)
        ' Index is zero-based within the chosen group, and the rules after it shift down by one.
        ' The document is modified, so an open transaction is required.
        DuctType.RoutingPreferenceManager.RemoveRule(eGroupType, Index)
    End Sub

    ''' <param name="SelectedIndexRule">Index sélectionné</param>
    Public Shared Sub ChangeDuctRule(Doc As Document, DuctType As DuctType, eGroupType As RoutingPreferenceRuleGroupType, SelectedIndexRule As Integer, ElbowType As ChangeElbowType)
        ' Snapshot of the current elbow rules, which the manager exposes only one index at a time;
        ' it is rearranged in memory and then written back in full.
        Dim ListRules As New List(Of RoutingPreferenceRule)

        ' Both the count and the rules come from the Elbows group, while the removal and
        ' re-insertion further down act on eGroupType.
        Dim nbRule = DuctType.RoutingPreferenceManager.GetNumberOfRules(RoutingPreferenceRuleGroupType.Elbows)

        For Index = 0 To nbRule - 1
            Dim rule As RoutingPreferenceRule = DuctType.RoutingPreferenceManager.GetRule(RoutingPreferenceRuleGroupType.Elbows, Index)
            ListRules.Add(rule)
        Next

        ' Inverse swaps only the first two rules; any other value moves the rule at
        ' SelectedIndexRule to the front and keeps the relative order of the rest.
        Select Case ElbowType
            Case ChangeElbowType.Inverse
                ' Reverse(0, 2) needs at least two rules in the list, otherwise List.Reverse
                ' throws ArgumentException. With [A, B, C] the result is [B, A, C].
                ListRules.Reverse(0, 2)
            Case Else
                ' SelectedIndexRule is zero-based and must be below nbRule. Example: [A, B, C]
                ' with index 2 gives [C, A, B]; index 0 leaves the order unchanged.
                Dim rule As RoutingPreferenceRule = ListRules(SelectedIndexRule)
                ListRules.RemoveAt(SelectedIndexRule)
                ListRules.Insert(0, rule)
        End Select

        'supprime les coudes
        For Index = 0 To nbRule - 1
            ' Removing at index 0 nbRule times empties a group of nbRule rules, because each
            ' removal shifts the remaining rules down to index 0.
            DuctType.RoutingPreferenceManager.RemoveRule(eGroupType, 0)
        Next
        'insert les coudes dans l'ordre
        For Index = 0 To ListRules.Count - 1
            ' AddRule without an index appends, so the rules end up in the group in exactly the
            ' order of ListRules.
            DuctType.RoutingPreferenceManager.AddRule(eGroupType, ListRules(Index))
        Next

    End Sub

    ''' <summary>
    ''' Swaps the first two elbow rules, but only when the requested ElbowType differs from the kind
    ''' of the current first rule or an inversion is asked for. SelectedIndex and SelectedElbow do
    ''' not affect which rules move.
    ''' </summary>
    Public Shared Sub ChangeDuctRules(Doc As Document, DuctType As DuctType, eGroupType As RoutingPreferenceRuleGroupType, SelectedIndex As Integer, SelectedElbow As DuctFittingItem, ElbowType As ChangeElbowType)
        Dim ListRules As New List(Of RoutingPreferenceRule)
        Dim nbRule = DuctType.RoutingPreferenceManager.GetNumberOfRules(RoutingPreferenceRuleGroupType.Elbows)

        For Index = 0 To nbRule - 1
            Dim rule As RoutingPreferenceRule = DuctType.RoutingPreferenceManager.GetRule(RoutingPreferenceRuleGroupType.Elbows, Index)
            ListRules.Add(rule)
        Next

        ' Rules 0 and 1 are read directly, so the Elbows group needs at least two rules; they are
        ' kept as rule1 and rule2 for the rewrite below.
        Dim rule1 As RoutingPreferenceRule = DuctType.RoutingPreferenceManager.GetRule(RoutingPreferenceRuleGroupType.Elbows, 0)
        Dim ElbowFamilyName0 = GetFamilyNameById(Doc, rule1.MEPPartId)
        ' The kind of the first elbow decides the swap. GetDuctTypeElbows returns Elbow when the
        ' family has no TypeElbow value.
        Dim ElbowType0 = GetDuctTypeElbows(Doc, rule1.MEPPartId)
        Dim rule2 As RoutingPreferenceRule = DuctType.RoutingPreferenceManager.GetRule(RoutingPreferenceRuleGroupType.Elbows, 1)
        Dim ElbowFamilyName1 = GetFamilyNameById(Doc, rule2.MEPPartId)
        Dim ElbowType1 = GetDuctTypeElbows(Doc, rule2.MEPPartId)

        Dim ListRuleReorder As Boolean

        ' Asking for Elbow while the first rule is an Arch marks a swap, so that the second rule,
        ' presumably an Elbow, becomes first. And evaluates both sides, which is harmless for
        ' these enum comparisons.
        If ElbowType = ChangeElbowType.Elbow And ElbowType0 = TypeElbow.Arch Then
            ListRules.Reverse(0, 1)
            ListRuleReorder = True
        End If

        ' Mirror of the case above: asking for Arch while the first rule is an Elbow marks a swap.
        If ElbowType = ChangeElbowType.Arch And ElbowType0 = TypeElbow.Elbow Then
            ListRules.Reverse(0, 1)
            ListRuleReorder = True
        End If

        'Juste Inversion Depart Arrivée
        If ElbowType = ChangeElbowType.Inverse Then
            ' Inverse always marks the swap, whatever the kinds of the two rules.
            ListRules.Reverse(0, 1)
            ListRuleReorder = True
        End If

        ' Other leaves ListRuleReorder False, so the group is not touched. When no case matches,
        ' the Boolean keeps its default value of False.
        If ElbowType = ChangeElbowType.Other Then
            ListRuleReorder = False
        End If


        ' Any exception raised while rewriting the two rules is caught here and is not passed on
        ' to the caller.
        Try
            'insert les coudes dans l'ordre
            If ListRuleReorder Then
                ' The two RemoveRule calls at index 0 drop the first and then the former second
                ' rule. For [A, B, C] this leaves [C].
                DuctType.RoutingPreferenceManager.RemoveRule(eGroupType, 0)
                DuctType.RoutingPreferenceManager.RemoveRule(eGroupType, 0)

                ' Inserting at explicit indexes rebuilds the front in swapped order: [C] becomes
                ' [B, C] and then [B, A, C]. Every rule after the first two keeps its position.
                DuctType.RoutingPreferenceManager.AddRule(eGroupType, rule2, 0)
                DuctType.RoutingPreferenceManager.AddRule(eGroupType, rule1, 1)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Visits every rule of every routing group of the duct type and resolves its part name.
    ''' Segment ids go through GetDuctSegmentNameById and fitting ids go through the inherited
    ''' GetFamilyNameById.
    ''' </summary>
    Public Shared Sub GetDuctRoutingPreferenceRules(doc As Document, eDuctType As DuctType)
        ' Récupérer toutes les valeurs de l'énumération RoutingPreferenceRuleGroupType
        Dim enumValues As Array = [Enum].GetValues(GetType(RoutingPreferenceRuleGroupType))

        ' Parcourir toutes les valeurs de l'énumération et récupérer les RoutingPreferenceRule pour chaque groupe
        For Each groupType As RoutingPreferenceRuleGroupType In enumValues
            ' Groups without rules return 0, so the inner loop runs zero times for them.
            Dim numRules As Integer = eDuctType.RoutingPreferenceManager.GetNumberOfRules(groupType)
            For i As Integer = 0 To numRules - 1
                Dim rule As RoutingPreferenceRule = eDuctType.RoutingPreferenceManager.GetRule(groupType, i)

                ' Segment rules point at Segment elements rather than FamilySymbols, so their name
                ' is read from the element itself.
                If groupType = RoutingPreferenceRuleGroupType.Segments Then
                    GetDuctSegmentNameById(doc, rule.MEPPartId)
                Else
                    GetFamilyNameById(doc, rule.MEPPartId)
                End If

            Next i

        Next groupType
    End Sub


    ''' <summary>
    ''' Returns True as soon as one rule of the group refers to a family whose name, as given by
    ''' GetFamilyNameById, equals Name. If the loop finishes without a match, the function falls
    ''' through and returns the default False.
    ''' </summary>
    Public Shared Function ExistDuctRule(doc As Document, routingPreferenceManager As RoutingPreferenceManager, groupType As RoutingPreferenceRuleGroupType, Name As String) As Boolean
        Dim NumberOfRules As Integer

        NumberOfRules = routingPreferenceManager.GetNumberOfRules(groupType)

        For i As Integer = 0 To NumberOfRules - 1
            Dim rule As RoutingPreferenceRule = routingPreferenceManager.GetRule(groupType, i)


            ' Rules with no part assigned are skipped before any lookup.
            If rule.MEPPartId = ElementId.InvalidElementId Then
                Continue For
            End If


            ' TryCast yields Nothing for parts that are not FamilySymbols, such as segments, so
            ' those rules never match.
            Dim eSymbol As FamilySymbol = TryCast(doc.GetElement(rule.MEPPartId), FamilySymbol)
            If eSymbol IsNot Nothing Then
                Dim eFamily As Family = eSymbol.Family
                Dim eParam As Parameter = eFamily.Parameter(BuiltInParameter.SYMBOL_NAME_PARAM)

                Dim FullName As String = ""
                FullName = GetFamilyNameById(doc, rule.MEPPartId)

                ' Under Option Compare Text this check ignores case, so a Name of "coude" matches
                ' a family named "Coude".
                If FullName = Name Then
                    Return True

                End If
            End If
        Next


    End Function


    ''' <summary>
    ''' Ajoute une nouvelle taille circulaire
    ''' </summary>
    Public Shared Function AddNewSize(Doc As Document, nominalDiameter As Double, innerDiameter As Double, outerDiameter As Double) As Boolean
        ' Adds a round size only when no size with this nominal diameter exists yet. Returns True
        ' only after a successful commit, and False when the size exists or adding it failed.
        Dim DuctSizeSettings As Mechanical.DuctSizeSettings = mechanical.DuctSizeSettings.GetDuctSizeSettings(Doc)
        ' ExistDuctSize checks the nominal diameter in the size lists of every shape, not only
        ' round, and uses exact Double equality.
        If ExistDuctSize(Doc, nominalDiameter) = False Then
            Using tr As New Transaction(Doc)
                Try
                    tr.Start("Ajout une nouvelle taille")
                    ' The two True arguments mark the new size as used in size lists and in sizing
                    ' calculations.
                    Dim NewSize As New MEPSize(nominalDiameter, innerDiameter, outerDiameter, True, True)
                    ' The size goes into the Round shape list only.
                    DuctSizeSettings.AddSize(DuctShape.Round, NewSize)

                    tr.Commit()
                    Return True
                Catch ex As Exception
                    ' Rolling back discards the partial change before the error box is shown. The
                    ' function then returns False.
                    tr.RollBack()
                    System.Windows.MessageBox.Show("Impossible d'ajouter une nouvelle Taille" + ControlChars.NewLine + ControlChars.NewLine + ex.Message, "Erreur", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error)
                End Try

            End Using
        End If
    End Function

    ''' <summary>
    ''' Same flow as AddNewSize, but adds a caller-built MEPSize, whose own flags and diameters are
    ''' kept. The duplicate check uses only its NominalDiameter.
    ''' </summary>
    Public Shared Function AddNewMepSize(Doc As Document, MepSize As MEPSize) As Boolean
        Dim DuctSizeSettings As Mechanical.DuctSizeSettings = mechanical.DuctSizeSettings.GetDuctSizeSettings(Doc)
        ' Transaction.Start fails when the document already has an open transaction, so these size
        ' methods must be called outside one.
        If ExistDuctSize(Doc, MepSize.NominalDiameter) = False Then
            Using tr As New Transaction(Doc)
                Try
                    tr.Start("Ajout une nouvelle taille")

                    ' The size is registered under DuctShape.Round even if it was read from
                    ' another shape's list.
                    DuctSizeSettings.AddSize(DuctShape.Round, MepSize)

                    tr.Commit()
                    Return True
                Catch ex As Exception
                    tr.RollBack()
                    System.Windows.MessageBox.Show("Impossible d'ajouter une nouvelle Taille" + ControlChars.NewLine + ControlChars.NewLine + ex.Message, "Erreur", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error)
                End Try

            End Using
        End If
    End Function


    ''' <summary>
    ''' Returns each nominal diameter in ascending order, taken from the size lists of all shapes,
    ''' with each value listed once.
    ''' </summary>
    Public Shared Function ListDuctSizes(Doc As Document) As List(Of Double)
        Dim DuctSizeSettings As Mechanical.DuctSizeSettings = mechanical.DuctSizeSettings.GetDuctSizeSettings(Doc)
        DuctSizeSettings.GetDuctSizeSettingIterator()
        DuctSizeSettings.GetSizeCount(DuctShape.Round)
        Dim ApiObjectsIdDucts As New List(Of Double)
        Dim hash As HashSet(Of Double) = New HashSet(Of Double)
        ' DuctSizeSettings enumerates one key-value pair per duct shape, and each value holds that
        ' shape's list of sizes.
        For Each kvp As KeyValuePair(Of DuctShape, DuctSizes) In DuctSizeSettings
            Dim DuctSizes As DuctSizes = kvp.Value
            For Each MepSize In DuctSizes
                ' The HashSet drops repeats, so a diameter present in both the round and the oval
                ' list appears once. For example, 100, 125 and 100 give {100, 125}.
                hash.Add(MepSize.NominalDiameter)
            Next
        Next
        ' HashSet order is not defined, so the copy is sorted before it is returned.
        Dim List = hash.ToList
        list.Sort()
        Return List
    End Function

    ''' <summary>
    ''' Same traversal as ListDuctSizes, but keeps whole MEPSize objects, and sorts them by
    ''' NominalDiameter only.
    ''' </summary>
    Public Shared Function ListDuctMepSizes(Doc As Document) As List(Of MEPSize)
        Dim DuctSizeSettings As Mechanical.DuctSizeSettings = mechanical.DuctSizeSettings.GetDuctSizeSettings(Doc)
        DuctSizeSettings.GetDuctSizeSettingIterator()
        DuctSizeSettings.GetSizeCount(DuctShape.Round)
        Dim ApiObjectsIdDucts As New List(Of MEPSize)
        Dim hash As HashSet(Of MEPSize) = New HashSet(Of MEPSize)
        For Each kvp As KeyValuePair(Of DuctShape, DuctSizes) In DuctSizeSettings
            Dim DuctSizes As DuctSizes = kvp.Value
            For Each MepSize In DuctSizes
                ' Sizes are added to the HashSet, so duplicates are dropped only as far as MEPSize
                ' equality detects them.
                hash.Add(MepSize)

            Next
        Next
        Dim List = hash.ToList
        ' The comparison uses NominalDiameter alone, so sizes with equal nominal diameters keep no
        ' guaranteed relative order.
        list.Sort(Function(a, b) a.NominalDiameter.CompareTo(b.NominalDiameter))
        Return List
    End Function


    ''' <summary>
    ''' Test existance d'une taille circulaire
    ''' </summary>
    Public Shared Function ExistDuctSize(Doc As Document, NominalDiameter As Double) As Boolean
        ' The function result starts as False and turns True only when some size in any shape
        ' matches.
        ExistDuctSize = False
        Dim DuctSizeSettings As Mechanical.DuctSizeSettings = mechanical.DuctSizeSettings.GetDuctSizeSettings(Doc)
        DuctSizeSettings.GetDuctSizeSettingIterator()
        DuctSizeSettings.GetSizeCount(DuctShape.Round)
        ' The loop does not exit on the first match and scans every shape, which gives the same
        ' result.
        For Each kvp As KeyValuePair(Of DuctShape, DuctSizes) In DuctSizeSettings
            Dim DuctSizes As DuctSizes = kvp.Value
            For Each MepSize In DuctSizes
                ' This is exact Double equality, so 100.0 does not match a stored 100.0000001; the
                ' values must be in the same internal units.
                If MepSize.NominalDiameter = NominalDiameter Then
                    ExistDuctSize = True
                End If
            Next
        Next

    End Function

    ''' <summary>
    ''' Returns the Name of the element behind the id. The id has to resolve to an element.
    ''' </summary>
    Public Shared Function GetDuctSegmentNameById(doc As Document, SegmentId As ElementId) As String
        Dim eSegmentType As Element = doc.GetElement(SegmentId)
        Return eSegmentType.Name
    End Function

    ''' <summary>
    ''' Runs the per-type overload for each duct type and concatenates the results in the order of
    ''' the types.
    ''' </summary>
    Public Shared Function GetDuctElbowsInGroupIdType(doc As Document, DuctTypes As IEnumerable(Of DuctType), eGroupType As RoutingPreferenceRuleGroupType, CanBeUsedFor_Filter As CanBeUsedFor) As List(Of ElbowIdTypeItem)
        Dim _list As List(Of ElbowIdTypeItem) = New List(Of ElbowIdTypeItem)

        For Each DuctType As DuctType In DuctTypes
            _list.AddRange(GetDuctElbowsInGroupIdType(doc, DuctType, eGroupType, CanBeUsedFor_Filter))
        Next
        Return _list
    End Function

    ''' <summary>
    ''' Builds selection items for the fittings in one routing group of one duct type. Rules whose
    ''' part is not a FamilySymbol are skipped, and CanBeUsedFor acts as a bit-mask filter.
    ''' </summary>
    Public Shared Function GetDuctElbowsInGroupIdType(doc As Document, DuctType As DuctType, eGroupType As RoutingPreferenceRuleGroupType, CanBeUsedFor_Filter As CanBeUsedFor) As List(Of ElbowIdTypeItem)
        Dim DuctTypeName = doc.GetElement(DuctType.Id).Name
        ' The raw numeric id values of the duct type and, below, of the fitting are stored, not
        ' the ElementId objects.
        Dim DuctTypeId = DuctType.Id.Value

        Dim _list As List(Of ElbowIdTypeItem) = New List(Of ElbowIdTypeItem)
        Dim NumberOfRules = DuctType.RoutingPreferenceManager.GetNumberOfRules(eGroupType)
        If NumberOfRules > 0 Then
            Dim Index As Integer = 0
            For Index = 0 To NumberOfRules - 1
                Dim rule As RoutingPreferenceRule = DuctType.RoutingPreferenceManager.GetRule(eGroupType, Index)
                If eGroupType = RoutingPreferenceRuleGroupType.Segments Then
                    GetDuctSegmentNameById(doc, rule.MEPPartId)
                Else
                    GetFamilyNameById(doc, rule.MEPPartId)
                End If
                Dim eSymbol As FamilySymbol = Nothing
                Dim Item As New ElbowIdTypeItem

                ' Segment rules and rules without a valid part cast to Nothing here, and no item
                ' is produced for them.
                eSymbol = TryCast(doc.GetElement(rule.MEPPartId), FamilySymbol)

                ' The Description, Model and Manufacturer values stay empty strings when the
                ' symbol lacks those built-in parameters.
                If eSymbol IsNot Nothing Then
                    Dim eParam As Parameter = Nothing
                    eParam = eSymbol.Parameter(BuiltInParameter.ALL_MODEL_DESCRIPTION)
                    Dim Description As String = String.Empty
                    If eParam IsNot Nothing Then
                        Description = eParam.AsString
                    End If

                    eParam = eSymbol.Parameter(BuiltInParameter.ALL_MODEL_MODEL)
                    Dim Model As String = String.Empty
                    If eParam IsNot Nothing Then
                        Model = eParam.AsString
                    End If
                    eParam = eSymbol.Parameter(BuiltInParameter.ALL_MODEL_MANUFACTURER)
                    Dim Fabricant As String = String.Empty
                    If eParam IsNot Nothing Then
                        Fabricant = eParam.AsString
                    End If

                    ' The preview is requested at 60 x 60 and converted to a WPF ImageSource for
                    ' binding.
                    Item.Image = eSymbol.GetPreviewImage(New Size(60, 60)).ToImageSource
                    Item.IdElbow = eSymbol.Id.Value
                    Item.IdPipe = DuctTypeId
                    ' The TypeElbow enum is stored as its integer value.
                    Item.TypeElbow = CInt(GetDuctTypeElbows(doc, rule.MEPPartId))
                    Item.Description = Description
                    Item.Model = Model
                    Item.Fabricant = Fabricant
                    Item.Filter = DuctTypeName
                    ' IndexRule here is one-based: the first rule of the group gets 1. The
                    ' GetDuct...InGroupType methods below store the zero-based index instead.
                    Item.IndexRule = Index + 1

                    ' Families without a CanBeUsedFor parameter are always listed, whatever the
                    ' filter.
                    Dim pCanBeUsedFor = FindParaByName(eSymbol.Parameters, "CanBeUsedFor")

                    If pCanBeUsedFor Is Nothing Then
                        _list.Add(Item)
                    Else
                        Dim value = pCanBeUsedFor.AsInteger
                        ' The item is kept only when every bit set in the filter is also set in
                        ' the family's value. With a filter of 2, a value of 3 passes (3 And 2 =
                        ' 2), while a value of 1 fails (1 And 2 = 0). A filter of 0 lets every
                        ' family through.
                        If (CanBeUsedFor_Filter And value) = CanBeUsedFor_Filter Then
                            _list.Add(Item)
                        End If
                    End If
                End If

            Next Index
        End If
        Return _list
    End Function

    ''' <summary>
    ''' Builds DuctElbowItem entries for every FamilySymbol rule in the group, without any
    ''' CanBeUsedFor filtering. IndexRule is zero-based and matches the index that RemoveRule and
    ''' GetRule expect.
    ''' </summary>
    Public Shared Function GetDuctElbowsInGroupType(doc As Document, DuctType As DuctType, eGroupType As RoutingPreferenceRuleGroupType) As List(Of DuctElbowItem)
        Dim DuctTypeName = doc.GetElement(DuctType.Id).Name
        Dim _list As List(Of DuctElbowItem) = New List(Of DuctElbowItem)
        Dim NumberOfRules = DuctType.RoutingPreferenceManager.GetNumberOfRules(eGroupType)
        If NumberOfRules > 0 Then
            Dim Index As Integer = 0
            For Index = 0 To NumberOfRules - 1
                Dim rule As RoutingPreferenceRule = DuctType.RoutingPreferenceManager.GetRule(eGroupType, Index)
                If eGroupType = RoutingPreferenceRuleGroupType.Segments Then
                    GetDuctSegmentNameById(doc, rule.MEPPartId)
                Else
                    GetFamilyNameById(doc, rule.MEPPartId)
                End If
                Dim eSymbol As FamilySymbol = Nothing
                Dim Item As New DuctElbowItem(DuctTypeName)

                ' Segment rules and rules without a part give Nothing here, so no item is added
                ' and indexes in the result can skip numbers.
                eSymbol = TryCast(doc.GetElement(rule.MEPPartId), FamilySymbol)
                If eSymbol IsNot Nothing Then
                    Dim eParam As Parameter = eSymbol.Parameter(BuiltInParameter.ALL_MODEL_DESCRIPTION)
                    Dim Description As String = String.Empty
                    If eParam IsNot Nothing Then
                        Description = eParam.AsString
                    End If

                    With Item

                        .Key = eSymbol.FamilyName
                        ' This index is the rule's position in the manager at the time of the call
                        ' and becomes stale once rules are added, removed or reordered.
                        .IndexRule = Index
                        .GroupType = eGroupType
                        .GroupTypeName = eGroupType.ToString
                        .DuctTypeName = DuctTypeName
                        .FamilySymbol = eSymbol
                        .ElementId = eSymbol.Id

                        .FamilyName = eSymbol.FamilyName
                        .Name = eSymbol.Name
                        .Description = Description
                        .MEPPartId = rule.MEPPartId
                        ' Image and ImageBitmap are each filled by a separate GetPreviewImage call
                        ' of the same size.
                        .Image = eSymbol.GetPreviewImage(New Size(60, 60))
                        .ImageBitmap = eSymbol.GetPreviewImage(New Size(60, 60))
                        .TypeElbow = GetDuctTypeElbows(doc, rule.MEPPartId)
                    End With
                    _list.Add(Item)
                End If


            Next Index
        End If
        Return _list
    End Function

    ''' <summary>
    ''' Same item construction as the unfiltered overload, plus the CanBeUsedFor bit-mask check
    ''' before each item is added.
    ''' </summary>
    Public Shared Function GetDuctElbowsInGroupType(doc As Document, DuctType As DuctType, eGroupType As RoutingPreferenceRuleGroupType, CanBeUsedFor_Filter As CanBeUsedFor) As List(Of DuctElbowItem)
        Dim DuctTypeName = doc.GetElement(DuctType.Id).Name
        Dim _list As List(Of DuctElbowItem) = New List(Of DuctElbowItem)
        Dim NumberOfRules = DuctType.RoutingPreferenceManager.GetNumberOfRules(eGroupType)
        If NumberOfRules > 0 Then
            Dim Index As Integer = 0
            For Index = 0 To NumberOfRules - 1
                Dim rule As RoutingPreferenceRule = DuctType.RoutingPreferenceManager.GetRule(eGroupType, Index)
                If eGroupType = RoutingPreferenceRuleGroupType.Segments Then
                    GetDuctSegmentNameById(doc, rule.MEPPartId)
                Else
                    GetFamilyNameById(doc, rule.MEPPartId)
                End If
                Dim eSymbol As FamilySymbol = Nothing
                Dim Item As New DuctElbowItem(DuctTypeName)

                eSymbol = TryCast(doc.GetElement(rule.MEPPartId), FamilySymbol)
                If eSymbol IsNot Nothing Then
                    Dim eParam As Parameter = eSymbol.Parameter(BuiltInParameter.ALL_MODEL_DESCRIPTION)
                    Dim Description As String = String.Empty
                    If eParam IsNot Nothing Then
                        Description = eParam.AsString
                    End If

                    With Item

                        .Key = eSymbol.FamilyName
                        .IndexRule = Index
                        .GroupType = eGroupType
                        .GroupTypeName = eGroupType.ToString
                        .DuctTypeName = DuctTypeName
                        .FamilySymbol = eSymbol
                        .ElementId = eSymbol.Id

                        .FamilyName = eSymbol.FamilyName
                        .Name = eSymbol.Name
                        .Description = Description
                        .MEPPartId = rule.MEPPartId
                        .Image = eSymbol.GetPreviewImage(New Size(60, 60))
                        .ImageBitmap = eSymbol.GetPreviewImage(New Size(60, 60))
                        .TypeElbow = GetDuctTypeElbows(doc, rule.MEPPartId)
                    End With

                    ' A symbol with no CanBeUsedFor parameter is listed unconditionally.
                    Dim pCanBeUsedFor = FindParaByName(eSymbol.Parameters, "CanBeUsedFor")

                    If pCanBeUsedFor Is Nothing Then
                        _list.Add(Item)
                    Else
                        Dim value = pCanBeUsedFor.AsInteger
                        ' All filter bits must be present in the family's value. With a filter of
                        ' 1 and a value of 5 the item is kept; with a value of 4 it is dropped.
                        If (CanBeUsedFor_Filter And value) = CanBeUsedFor_Filter Then

                            _list.Add(Item)
                        End If
                    End If
                End If


            Next Index
        End If
        Return _list
    End Function

    ''' <summary>
    ''' Reads the family's integer TypeElbow parameter as the elbow kind. MEPPartId must resolve to
    ''' a FamilySymbol, since its Parameters are read without a Nothing check.
    ''' </summary>
    Public Shared Function GetDuctTypeElbows(Doc As Document, MEPPartId As ElementId) As TypeElbow
        ' Elbow is the result whenever the parameter is missing or has no value.
        GetDuctTypeElbows = TypeElbow.Elbow
        Dim eSymbol As FamilySymbol = TryCast(Doc.GetElement(MEPPartId), FamilySymbol)
        Dim xtypeElbow As Parameter = FindParaByName(eSymbol.Parameters, "TypeElbow")
        If xtypeElbow IsNot Nothing Then
            If xtypeElbow.HasValue Then
                ' The integer is converted straight to TypeElbow, so numbers outside the enum's
                ' defined members pass through unchanged.
                GetDuctTypeElbows = xtypeElbow.AsInteger
            End If
        End If
    End Function


    ''' <summary>
    ''' Returns the fitting of the duct type's first elbow rule, the one that reordering brings to
    ''' the front. The type needs at least one elbow rule, and Nothing is returned when that part is
    ''' not a FamilySymbol.
    ''' </summary>
    Public Shared Function GetDuctFirstElbow(Doc As Document, eDuct As Duct) As FamilySymbol
        Dim rule1 As RoutingPreferenceRule = eDuct.DuctType.RoutingPreferenceManager.GetRule(RoutingPreferenceRuleGroupType.Elbows, 0)
        GetDuctFirstElbow = TryCast(Doc.GetElement(rule1.MEPPartId), FamilySymbol)
    End Function

    ''' <summary>
    ''' Same construction and CanBeUsedFor filtering as the filtered elbow listing, but produces
    ''' DuctTeeItem entries whose kind comes from the TypeTee parameter.
    ''' </summary>
    Public Shared Function GetDuctTeeInGroupType(doc As Document, DuctType As DuctType, eGroupType As RoutingPreferenceRuleGroupType, CanBeUsedFor_Filter As CanBeUsedFor) As List(Of DuctTeeItem)
        Dim DuctTypeName = doc.GetElement(DuctType.Id).Name
        Dim _list As List(Of DuctTeeItem) = New List(Of DuctTeeItem)

        Dim NumberOfRules = DuctType.RoutingPreferenceManager.GetNumberOfRules(eGroupType)
        If NumberOfRules > 0 Then
            Dim Index As Integer = 0
            For Index = 0 To NumberOfRules - 1
                Dim rule As RoutingPreferenceRule = DuctType.RoutingPreferenceManager.GetRule(eGroupType, Index)
                If eGroupType = RoutingPreferenceRuleGroupType.Segments Then
                    GetDuctSegmentNameById(doc, rule.MEPPartId)
                Else
                    GetFamilyNameById(doc, rule.MEPPartId)
                End If
                Dim eSymbol As FamilySymbol = Nothing
                Dim Item As New DuctTeeItem(DuctTypeName)

                eSymbol = TryCast(doc.GetElement(rule.MEPPartId), FamilySymbol)

                If eSymbol IsNot Nothing Then
                    Dim eParam As Parameter = eSymbol.Parameter(BuiltInParameter.ALL_MODEL_DESCRIPTION)
                    Dim Description As String = String.Empty
                    If eParam IsNot Nothing Then
                        Description = eParam.AsString
                    End If

                    With Item

                        .Key = eSymbol.FamilyName
                        .IndexRule = Index
                        .GroupType = eGroupType
                        .GroupTypeName = eGroupType.ToString
                        .DuctTypeName = DuctTypeName
                        .FamilySymbol = eSymbol
                        .ElementId = eSymbol.Id

                        .FamilyName = eSymbol.FamilyName
                        .Name = eSymbol.Name
                        .Description = Description
                        .MEPPartId = rule.MEPPartId
                        .Image = eSymbol.GetPreviewImage(New Size(60, 60))
                        .ImageBitmap = eSymbol.GetPreviewImage(New Size(60, 60))
                        ' The tee kind falls back to Standard when the family lacks a TypeTee
                        ' value.
                        .TypeTee = GetDuctTypeTees(doc, rule.MEPPartId)
                    End With

                    Dim pCanBeUsedFor = FindParaByName(eSymbol.Parameters, "CanBeUsedFor")

                    If pCanBeUsedFor Is Nothing Then
                        _list.Add(Item)
                    Else
                        Dim value = pCanBeUsedFor.AsInteger
                        ' All filter bits must be set in the family's CanBeUsedFor value, as in
                        ' the elbow listing.
                        If (CanBeUsedFor_Filter And value) = CanBeUsedFor_Filter Then
                            _list.Add(Item)
                        End If
                    End If
                End If

            Next Index
        End If
        Return _list
    End Function


    ''' <summary>
    ''' Like GetDuctTypeElbows, but reads TypeTee. The part must be a FamilySymbol.
    ''' </summary>
    Private Shared Function GetDuctTypeTees(Doc As Document, MEPPartId As ElementId) As TypeTee
        ' Standard is the result when the parameter is absent or empty.
        GetDuctTypeTees = TypeTee.Standard
        Dim eSymbol As FamilySymbol = TryCast(Doc.GetElement(MEPPartId), FamilySymbol)
        Dim xtypeTee As Parameter = FindParaByName(eSymbol.Parameters, "TypeTee")
        If xtypeTee IsNot Nothing Then
            If xtypeTee.HasValue Then
                GetDuctTypeTees = xtypeTee.AsInteger
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns the part of the first Junctions rule, which requires at least one junction rule on
    ''' the duct type.
    ''' </summary>
    Public Shared Function GetDuctFirstTee(Doc As Document, eDuct As Duct) As FamilySymbol
        Dim rule1 As RoutingPreferenceRule = eDuct.DuctType.RoutingPreferenceManager.GetRule(RoutingPreferenceRuleGroupType.Junctions, 0)
        GetDuctFirstTee = TryCast(Doc.GetElement(rule1.MEPPartId), FamilySymbol)
    End Function

    ''' <summary>
    ''' Cross-fitting counterpart of the tee listing: same skipping of non-FamilySymbol parts and
    ''' the same bit-mask filter, with the kind read from TypeCross.
    ''' </summary>
    Public Shared Function GetDuctCrossInGroupType(doc As Document, DuctType As DuctType, eGroupType As RoutingPreferenceRuleGroupType, CanBeUsedFor_Filter As CanBeUsedFor) As List(Of DuctCrossItem)
        Dim DuctTypeName = doc.GetElement(DuctType.Id).Name
        Dim _list As List(Of DuctCrossItem) = New List(Of DuctCrossItem)

        Dim NumberOfRules = DuctType.RoutingPreferenceManager.GetNumberOfRules(eGroupType)
        If NumberOfRules > 0 Then
            Dim Index As Integer = 0
            For Index = 0 To NumberOfRules - 1
                Dim rule As RoutingPreferenceRule = DuctType.RoutingPreferenceManager.GetRule(eGroupType, Index)
                If eGroupType = RoutingPreferenceRuleGroupType.Segments Then
                    GetDuctSegmentNameById(doc, rule.MEPPartId)
                Else
                    GetFamilyNameById(doc, rule.MEPPartId)
                End If
                Dim eSymbol As FamilySymbol = Nothing
                Dim Item As New DuctCrossItem(DuctTypeName)

                eSymbol = TryCast(doc.GetElement(rule.MEPPartId), FamilySymbol)

                If eSymbol IsNot Nothing Then
                    Dim eParam As Parameter = eSymbol.Parameter(BuiltInParameter.ALL_MODEL_DESCRIPTION)
                    Dim Description As String = String.Empty
                    If eParam IsNot Nothing Then
                        Description = eParam.AsString
                    End If

                    With Item

                        .Key = eSymbol.FamilyName
                        .IndexRule = Index
                        .GroupType = eGroupType
                        .GroupTypeName = eGroupType.ToString
                        .DuctTypeName = DuctTypeName
                        .FamilySymbol = eSymbol
                        .ElementId = eSymbol.Id

                        .FamilyName = eSymbol.FamilyName
                        .Name = eSymbol.Name
                        .Description = Description
                        .MEPPartId = rule.MEPPartId
                        .Image = eSymbol.GetPreviewImage(New Size(60, 60))
                        .ImageBitmap = eSymbol.GetPreviewImage(New Size(60, 60))
                        ' The cross kind is Standard unless the family carries a TypeCross value.
                        .TypeCross = GetDuctTypeCrosss(doc, rule.MEPPartId)
                    End With

                    Dim pCanBeUsedFor = FindParaByName(eSymbol.Parameters, "CanBeUsedFor")

                    If pCanBeUsedFor Is Nothing Then
                        _list.Add(Item)
                    Else
                        Dim value = pCanBeUsedFor.AsInteger
                        If (CanBeUsedFor_Filter And value) = CanBeUsedFor_Filter Then
                            _list.Add(Item)
                        End If
                    End If
                End If

            Next Index
        End If
        Return _list
    End Function

    ''' <summary>
    ''' Reads the TypeCross integer from the family, with Standard as the fallback. MEPPartId must
    ''' be a FamilySymbol.
    ''' </summary>
    Private Shared Function GetDuctTypeCrosss(Doc As Document, MEPPartId As ElementId) As TypeCross
        GetDuctTypeCrosss = TypeCross.Standard
        Dim eSymbol As FamilySymbol = TryCast(Doc.GetElement(MEPPartId), FamilySymbol)
        Dim xtypeCross As Parameter = FindParaByName(eSymbol.Parameters, "TypeCross")
        If xtypeCross IsNot Nothing Then
            If xtypeCross.HasValue Then
                GetDuctTypeCrosss = xtypeCross.AsInteger
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns the part of the first Crosses rule. The group must contain at least one rule.
    ''' </summary>
    Public Shared Function GetDuctFirstCross(Doc As Document, eDuct As Duct) As FamilySymbol
        Dim rule1 As RoutingPreferenceRule = eDuct.DuctType.RoutingPreferenceManager.GetRule(RoutingPreferenceRuleGroupType.Crosses, 0)
        GetDuctFirstCross = TryCast(Doc.GetElement(rule1.MEPPartId), FamilySymbol)
    End Function

    ''' <summary>
    ''' Union counterpart of the tee and cross listings, with the kind read from TypeUnion and the
    ''' same CanBeUsedFor filter.
    ''' </summary>
    Public Shared Function GetDuctUnionInGroupType(doc As Document, DuctType As DuctType, eGroupType As RoutingPreferenceRuleGroupType, CanBeUsedFor_Filter As CanBeUsedFor) As List(Of DuctUnionItem)
        Dim DuctTypeName = doc.GetElement(DuctType.Id).Name
        Dim _list As List(Of DuctUnionItem) = New List(Of DuctUnionItem)

        Dim NumberOfRules = DuctType.RoutingPreferenceManager.GetNumberOfRules(eGroupType)
        If NumberOfRules > 0 Then
            Dim Index As Integer = 0
            For Index = 0 To NumberOfRules - 1
                Dim rule As RoutingPreferenceRule = DuctType.RoutingPreferenceManager.GetRule(eGroupType, Index)
                If eGroupType = RoutingPreferenceRuleGroupType.Segments Then
                    GetDuctSegmentNameById(doc, rule.MEPPartId)
                Else
                    GetFamilyNameById(doc, rule.MEPPartId)
                End If
                Dim eSymbol As FamilySymbol = Nothing
                Dim Item As New DuctUnionItem(DuctTypeName)

                eSymbol = TryCast(doc.GetElement(rule.MEPPartId), FamilySymbol)
                If eSymbol IsNot Nothing Then
                    Dim eParam As Parameter = eSymbol.Parameter(BuiltInParameter.ALL_MODEL_DESCRIPTION)
                    Dim Description As String = String.Empty
                    If eParam IsNot Nothing Then
                        Description = eParam.AsString
                    End If

                    With Item

                        .Key = eSymbol.FamilyName
                        .IndexRule = Index
                        .GroupType = eGroupType
                        .GroupTypeName = eGroupType.ToString
                        .DuctTypeName = DuctTypeName
                        .FamilySymbol = eSymbol
                        .ElementId = eSymbol.Id

                        .FamilyName = eSymbol.FamilyName
                        .Name = eSymbol.Name
                        .Description = Description
                        .MEPPartId = rule.MEPPartId
                        .Image = eSymbol.GetPreviewImage(New Size(60, 60))
                        .ImageBitmap = eSymbol.GetPreviewImage(New Size(60, 60))
                        ' The union kind is Standard unless the family carries a TypeUnion value.
                        .TypeUnion = GetDuctTypeUnions(doc, rule.MEPPartId)
                    End With


                    Dim pCanBeUsedFor = FindParaByName(eSymbol.Parameters, "CanBeUsedFor")

                    If pCanBeUsedFor Is Nothing Then
                        _list.Add(Item)
                    Else
                        Dim value = pCanBeUsedFor.AsInteger
                        If (CanBeUsedFor_Filter And value) = CanBeUsedFor_Filter Then
                            _list.Add(Item)
                        End If
                    End If
                End If


            Next Index
        End If
        Return _list
    End Function

    ''' <summary>
    ''' Reads the TypeUnion integer from the family, with Standard as the fallback. The id must
    ''' resolve to a FamilySymbol.
    ''' </summary>
    Private Shared Function GetDuctTypeUnions(Doc As Document, MEPPartId As ElementId) As TypeUnion
        GetDuctTypeUnions = TypeUnion.Standard

        Dim eSymbol As FamilySymbol = TryCast(Doc.GetElement(MEPPartId), FamilySymbol)
        Dim xtypeUnion As Parameter = FindParaByName(eSymbol.Parameters, "TypeUnion")

        If xtypeUnion IsNot Nothing Then
            If xtypeUnion.HasValue Then
                GetDuctTypeUnions = xtypeUnion.AsInteger
            End If
        End If
    End Function


    ''' <summary>
    ''' Returns the part of the first Unions rule. The group must contain at least one rule.
    ''' </summary>
    Public Shared Function GetDuctFirstUnion(Doc As Document, eDuct As Duct) As FamilySymbol
        Dim rule1 As RoutingPreferenceRule = eDuct.DuctType.RoutingPreferenceManager.GetRule(RoutingPreferenceRuleGroupType.Unions, 0)
        GetDuctFirstUnion = TryCast(Doc.GetElement(rule1.MEPPartId), FamilySymbol)
    End Function

    ''' <summary>
    ''' Collects every DuctType element of the document.
    ''' </summary>
    Public Shared Function GetAllDuctTypes(Doc As Document) As IEnumerable(Of DuctType)
        Dim filter As New ElementClassFilter(GetType(DuctType))
        Dim collector As New FilteredElementCollector(Doc)
        collector.WherePasses(filter)

        ' Cast is deferred, so the conversion happens each time the result is enumerated.
        Return collector.ToElements().Cast(Of DuctType)
    End Function

    ''' <summary>
    ''' Returns the last duct type of the sequence, or Nothing when it is empty. For each type it
    ''' also resolves its rule names and reads the sizes of each segment rule.
    ''' </summary>
    Public Shared Function GetDuctType(doc As Document, DuctTypes As IEnumerable(Of DuctType)) As DuctType

        Dim _DuctType As DuctType = Nothing
        ' Count on an IEnumerable enumerates the sequence once before the loop enumerates it
        ' again.
        If DuctTypes.Count > 0 Then
            For Each DuctType As DuctType In DuctTypes
                ' Overwritten on every pass, so after the loop it holds the final element.
                _DuctType = DuctType
                GetDuctRoutingPreferenceRules(doc, DuctType)
                Dim hRPM As RoutingPreferenceManager = DuctType.RoutingPreferenceManager
                For Index = 0 To hRPM.GetNumberOfRules(RoutingPreferenceRuleGroupType.Segments) - 1
                    Dim rule As RoutingPreferenceRule = hRPM.GetRule(RoutingPreferenceRuleGroupType.Segments, Index)
                    Dim ductSegment As Segment = doc.GetElement(rule.MEPPartId)
                    For Each ductSize As MEPSize In ductSegment.GetSizes()
                    Next
                Next
            Next
        End If
        Return _DuctType
    End Function

    ''' <summary>
    ''' Wraps each duct type in a DuctTypeItem and attaches a 60 x 60 preview image when the element
    ''' is an ElementType.
    ''' </summary>
    Public Shared Function ListDuctsType(Doc As Document, DuctTypes As IEnumerable(Of DuctType)) As List(Of DuctTypeItem)
        Dim _DuctTypeItem As New List(Of DuctTypeItem)
        If DuctTypes.Count > 0 Then
            For Each DuctType As DuctType In DuctTypes
                ' The item is built from the DuctType before the preview image is attached.
                Dim ResDuctType As New DuctTypeItem(DuctType)
                Dim eElemType As Element = Doc.GetElement(DuctType.Id)
                Dim elemDuctType As ElementType = TryCast(Doc.GetElement(DuctType.Id), ElementType)
                With ResDuctType
                    If elemDuctType IsNot Nothing Then
                        ' The System.Drawing image is stored without conversion, unlike
                        ' ListIdDuctsType, which converts it to an ImageSource.
                        .Image = elemDuctType.GetPreviewImage(New Size(60, 60))
                    End If
                End With
                _DuctTypeItem.Add(ResDuctType)
            Next
        End If
        Return _DuctTypeItem
    End Function

    ''' <summary>
    ''' Builds DuctIdTypeItem rows that hold each duct type's name, numeric id, preview and three
    ''' text parameters, all tagged with the caller's Filter string.
    ''' </summary>
    Public Shared Function ListIdDuctsType(Doc As Document, DuctTypes As IEnumerable(Of DuctType), Filter As String) As List(Of DuctIdTypeItem)
        Dim _DuctTypeItem As New List(Of DuctIdTypeItem)
        If DuctTypes.Count > 0 Then
            For Each DuctType As DuctType In DuctTypes
                Dim Item As New DuctIdTypeItem

                Dim eElemType As Element = Doc.GetElement(DuctType.Id)
                Dim elemDuctType As ElementType = TryCast(Doc.GetElement(DuctType.Id), ElementType)
                ' One flag is shared by the three lookups below; GetParameterString only ever sets
                ' it to True.
                Dim AsValue As Boolean
                With Item
                    .DuctTypeName = eElemType.Name
                    .Id = DuctType.Id.Value
                    If elemDuctType IsNot Nothing Then
                        .Image = elemDuctType.GetPreviewImage(New Size(60, 60)).ToImageSource
                    End If
                    ' The parameter names are looked up literally, in French, so a project that
                    ' uses other names leaves these fields empty.
                    .Description = GetParameterString(eElemType, elemDuctType, "Description", AsValue)
                    .Model = GetParameterString(eElemType, elemDuctType, "Modèle", AsValue)
                    .Fabricant = GetParameterString(eElemType, elemDuctType, "Fabricant", AsValue)

                    ' Every row receives the same caller-supplied Filter value.
                    .Filter = Filter
                End With

                _DuctTypeItem.Add(Item)
            Next
        End If
        Return _DuctTypeItem
    End Function

    ''' <summary>
    ''' Returns the duct types, from those that RoutingPreferenceDuctBuilder exposes, with at least
    ''' one fitting rule (any group except Segments) whose family name equals NameOfFitting. The
    ''' comparison ignores case.
    ''' </summary>
    Public Shared Function GetAvailableDuctType(doc As Document, NameOfFitting As String, AddinVersion As String) As List(Of DuctType)
        Dim _ListDuctType As New List(Of DuctType)

        ' The builder supplies the set of duct types to search; AddinVersion is passed through to
        ' it.
        Dim _RoutingPreferenceDuctBuilder = New RoutingPreferenceDuctBuilder(doc, AddinVersion)

        If _RoutingPreferenceDuctBuilder.DuctTypes.Count > 0 Then
            For Each DuctType As DuctType In _RoutingPreferenceDuctBuilder.DuctTypes
                Dim hRPM As RoutingPreferenceManager = DuctType.RoutingPreferenceManager

                Dim eGroupTypes As Array = [Enum].GetValues(GetType(RoutingPreferenceRuleGroupType))

                For Each eGroupType As RoutingPreferenceRuleGroupType In eGroupTypes
                    Dim NumberOfRules As Integer
                    NumberOfRules = hRPM.GetNumberOfRules(eGroupType)
                    If NumberOfRules > 0 Then
                        For Index = 0 To NumberOfRules - 1
                            Dim rule As RoutingPreferenceRule = DuctType.RoutingPreferenceManager.GetRule(eGroupType, Index)
                            ' Segment rules are skipped because they do not point at fitting
                            ' families.
                            If Not eGroupType = RoutingPreferenceRuleGroupType.Segments Then
                                Dim _NameOfFitting = GetFamilyNameById(doc, rule.MEPPartId)

                                ' A case-insensitive comparison, due to Option Compare Text,
                                ' against the inherited GetFamilyNameById result.
                                If _NameOfFitting = NameOfFitting Then
                                    ' A duct type can match in several groups or rules, and this
                                    ' check keeps it to a single entry.
                                    If Not _ListDuctType.Contains(DuctType) Then
                                        _ListDuctType.Add(DuctType)
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            Next
        End If

        _RoutingPreferenceDuctBuilder = Nothing

        Return _ListDuctType
    End Function

    ''' <summary>
    ''' Rechercher le Param inherent sinon chercher en parametre partagé
    ''' </summary>
    Private Shared Function GetParameterString(SelectedElement As Element, eType As ElementType, ParameterName As String, ByRef AsValue As Boolean) As String
        ' The string stays empty, and AsValue unchanged, when neither lookup finds the parameter.
        Dim eString As String = String.Empty
        ' The type's own parameter takes priority, and the element's parameters are searched only
        ' when the type lacks it.
        Dim xParameter As Parameter = eType.LookupParameter(ParameterName)
        Dim _ParameterName As String = String.Empty
        If xParameter IsNot Nothing Then
            AsValue = True
            eString = xParameter.AsString
        Else
            ' Both arguments come from the same element id, so the fallback searches that
            ' element's parameter set with the inherited name lookup.
            xParameter = PreferencesUtils.FindParaByName(SelectedElement.Parameters, ParameterName)
            If xParameter IsNot Nothing Then
                AsValue = True
                eString = xParameter.AsString
            End If
        End If
        Return eString
    End Function

    ''' <summary>
    ''' Recherche Parametre Systeme
    ''' </summary>
    Public Shared Function GetSystemDuct(uidoc As UIDocument, Id As ElementId) As String
        'Renvoi nom system id le systeme et name le nom
        Dim _System As String = String.Empty
        ' Returns the name of the SupplyAir or ReturnAir mechanical system type whose id equals
        ' Id, or an empty string when there is none.
        Dim _doc = uidoc.Document

        ' Only duct system types are searched.
        Dim filteredElements As IList(Of Element) = New FilteredElementCollector(_doc).OfClass(GetType(MechanicalSystemType)).ToElements()

        For Each Element In filteredElements
            ' OfClass returns only MechanicalSystemType elements, so this implicit cast succeeds.
            Dim ds As MechanicalSystemType = Element

            ' Only SupplyAir and ReturnAir systems are matched; any other id gives an empty
            ' string.
            If ds.SystemClassification = MEPSystemClassification.SupplyAir OrElse ds.SystemClassification = MEPSystemClassification.ReturnAir Then
                ' The first matching system type ends the search.
                If Id = ds.Id Then
                    _System = ds.Name
                    Exit For
                End If
            End If
        Next

        Return _System
    End Function

    ''' <summary>
    ''' Inverse of GetSystemDuct: maps a system type name back to its ElementId, or to
    ''' InvalidElementId when no supply or return air type has that name.
    ''' </summary>
    Public Shared Function GetNamedSystemDuct(uidoc As UIDocument, SystemName As String) As ElementId
        'Renvoi nom system id le systeme et name le nom
        Dim _System As ElementId = ElementId.InvalidElementId
        Dim _doc = uidoc.Document

        ' All mechanical system types are collected, then narrowed to the supply and return air
        ' classifications.
        Dim filteredElements As IList(Of Element) = New FilteredElementCollector(_doc).OfClass(GetType(MechanicalSystemType)).ToElements()

        For Each Element In filteredElements
            Dim ds As MechanicalSystemType = Element

            ' Types of any other classification are ignored even if their name matches.
            If ds.SystemClassification = MEPSystemClassification.SupplyAir OrElse ds.SystemClassification = MEPSystemClassification.ReturnAir Then
                ' Option Compare Text makes this name match case-insensitive, so "supply air"
                ' finds "Supply Air". The first match wins.
                If SystemName = ds.Name Then
                    _System = ds.Id
                    Exit For
                End If
            End If
        Next

        ' Callers should check for InvalidElementId before using the result.
        Return _System
    End Function
End Class
