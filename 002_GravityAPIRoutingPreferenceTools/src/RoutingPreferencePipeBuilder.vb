Option Compare Text

Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Gravity.WIN.Common.Enumeration.CsParseFamilyStatus
Imports Gravity.WIN.Common.FilesFolders
Imports Gravity.WIN.Common.RegistreUtils
Imports System.Globalization

''' <summary>
'''   Builds pipe types, pipe schedules, segments and routing preferences from a
'''   "Gravity &lt;range&gt;.routingPreferences.xml" (twin of RoutingPreferenceDuctBuilder).
''' </summary>
Public Class RoutingPreferencePipeBuilder

    Private ReadOnly m_Doc As Document
    ''' <summary>
    ''' Version key used for the current-user registry reads and for resolving family base paths
    ''' during the family load stage.
    ''' </summary>
    Private ReadOnly m_AddinVersion As String
    ''' <summary>
    ''' Snapshot lists that every GetXByName lookup searches. Each is taken by the constructor and
    ''' must be refreshed after elements of its kind are created, or later lookups in the same
    ''' import will not find them. Because Option Compare Text is on, those lookups compare names
    ''' case-insensitively.
    ''' </summary>
    Dim m_Materials As IEnumerable(Of Material)
    Dim m_PipeSegments As IEnumerable(Of PipeSegment)
    Dim m_PipeSchedules As IEnumerable(Of PipeScheduleType)
    Dim m_PipeFittings As IEnumerable(Of FamilySymbol)
    Dim m_PipeTypes As IEnumerable(Of PipeType)

    ''' <summary>
    ''' Fills every cache from the document at once, so a builder made before other changes to the
    ''' project sees a stale state until the import refreshes the lists.
    ''' </summary>
    Public Sub New(Doc As Document, AddinVersion As String)
        m_Doc = Doc
        m_AddinVersion = AddinVersion
        m_Materials = MaterialUtility.GetAllMaterials(m_Doc)
        m_PipeFittings = PipeFittingsUtility.GetAllPipeFittings(m_Doc)
        m_PipeTypes = GetAllPipeTypes(m_Doc)
        m_PipeSegments = GetAllPipeSegments(m_Doc)
        m_PipeSchedules = GetAllPipeSchedules(m_Doc)
        ' Set here so the list is never Nothing before the first import; the import replaces it
        ' with a fresh list each time.
        ListLoadedFamiliesFiles = New List(Of String)
    End Sub

    ''' <summary>
    ''' True: only the families already in the project are (re)loaded from the XML; the others are
    ''' skipped (reload of the shared families).
    ''' </summary>
    Public Property OnlyFamilyExist As Boolean

    ''' <summary>The family files loaded by the last ParseAllPipingPoliciesFromXml.</summary>
    Public Property ListLoadedFamiliesFiles As List(Of String)

    ''' <summary>
    ''' Returns the cached list as of its last refresh, not a live query; the import's first check
    ''' reads it.
    ''' </summary>
    Public ReadOnly Property PipeTypes As IEnumerable(Of PipeType)
        Get
            Return m_PipeTypes
        End Get
    End Property

    ''' <summary>
    '''   Parses families, pipe types, schedules, segments and routing preference managers of the XML
    '''   into the document, each stage in its own transaction.
    ''' </summary>
    Public Function ParseAllPipingPoliciesFromXml(uiapp As UIApplication, xDoc As XDocument) As ImportSytemStatus
        ' Set when the user ticks the verification box on the missing-family dialog. From then on,
        ' further missing files in this call are skipped without a dialog. It is local, so each
        ' call starts with dialogs enabled.
        Dim canceled As Boolean
        ' At least one pipe type is required because ParsePipeTypeFromXml creates new types by
        ' duplicating the first existing one.
        If PipeTypes.Count() = 0 Then _
            Throw New RoutingPreferenceDataException("Pas de canalisations définies dans ce projet. Au moins une doit être définie.")

        'Check Unit Conversion
        Dim unitPipeSize = m_Doc.GetUnits().GetFormatOptions(SpecTypeId.PipeSize).GetUnitTypeId().TypeId
        Dim unitxmlPipeSize As String = CsRoutingUnitConvert.ForgeUnitConverter(xDoc.Root.Attribute("pipeSizeUnits").Value)
        If unitPipeSize <> unitxmlPipeSize Then Throw New RoutingPreferenceDataException("Les unités du fichier XML ne correspondent pas aux unités de taille de canalisation courantes.")

        ' Same check for roughness units, because segment roughness values in the XML are read in
        ' these units.
        Dim unitRoughness = m_Doc.GetUnits().GetFormatOptions(SpecTypeId.PipingRoughness).GetUnitTypeId().TypeId
        Dim unitxmlRoughness As String = CsRoutingUnitConvert.ForgeUnitConverter(xDoc.Root.Attribute("pipeRoughnessUnits").Value)
        If unitRoughness <> unitxmlRoughness Then Throw New RoutingPreferenceDataException("Les unités du fichier XML ne correspondent pas aux unités de rugosité actuelles.")

        'Load Pipe Families
        ListLoadedFamiliesFiles = New List(Of String)
        Dim familiesFromXml = xDoc.Root.Elements("Family")
        Dim findFolderUtility As New FindFolderUtility(m_Doc.Application)
        ' These registry settings choose the folder that "..\" family paths are rebased onto in
        ' LoadFamilyFromXml: the Gravity base path, or PathBaseFamiliesSystem when
        ' UsePathBaseFamilyOther is set.
        Dim pathBaseFamilyGravity = CsRegistre.GetRegSZ(RegRootKey.CurrentUser, m_AddinVersion, "FAMILIES", "GravityFamilyBasePath", FileFolderAppUtils.GetFamilyBasePath(m_AddinVersion, True), False)
        Dim usePathBaseFamilyOther = CsRegistre.GetRegBool(RegRootKey.CurrentUser, m_AddinVersion, "ROUTINGPREFERENCE", "UsePathBaseFamilyOther", False)
        Dim PathBaseFamilyOther = CsRegistre.GetRegSZ(RegRootKey.CurrentUser, m_AddinVersion, "ROUTINGPREFERENCE", "PathBaseFamiliesSystem", FileFolderAppUtils.GetFamilyBasePath(m_AddinVersion, True), False)

        ' All family loads share one transaction. A cancel or unexpected error rolls back every
        ' family loaded so far and skips all later stages.
        Using trans = New Transaction(m_Doc, My.Resources.Cls_Tsk_LoadFamiles_Transaction_Title)
            trans.Start()
            For Each familyXElement In familiesFromXml
                Dim StatusMessage As String = String.Empty
                Dim FamilyName = familyXElement.Attribute(XName.Get("filename")).Value
                Try
                    ' Only the not-found and not-a-family statuses need action here. FamilyNoLoad
                    ' and FamilyLoadYes pass silently, and LoadFamilyFromXml has already shown its
                    ' own dialog for a load exception.
                    Select Case LoadFamilyFromXml(FamilyName, findFolderUtility, usePathBaseFamilyOther, PathBaseFamilyOther, pathBaseFamilyGravity, StatusMessage)
                        Case ParseFamilyStatus.FamilyFileNoFound
                            If Not canceled Then
                                Dim td As New TaskDialog(My.Resources.Cls_Tsk_ImportSystem_Title)
                                ' CommandLink1 continues with the next family. CommandLink2
                                ' throws, and the Catch below turns that into a rollback and a
                                ' Canceled status rather than an exception reaching the caller.
                                Select Case ShowErrorFileNoFoundDialog(My.Resources.Cls_Tsk_LoadFamily_Title, StatusMessage, td)
                                    Case TaskDialogResult.CommandLink1
                                        canceled = td.WasVerificationChecked()
                                    Case TaskDialogResult.CommandLink2
                                        Throw New RoutingPreferenceDataException(My.Resources.Cls_Tsk_ImportSystem_Canceled_Title)
                                End Select
                            End If
                        ' A path that is not an .rfa file is reported and skipped; the loop goes
                        ' on with the next family.
                        Case ParseFamilyStatus.FamilyFileNoFamily
                            ShowErrorDialog(My.Resources.Cls_Tsk_LoadFamily_Title, StatusMessage)
                    End Select
                Catch ex As Exception
                    ' Reached by the user's cancel or any other exception inside the Try. The
                    ' family stage is undone and no pipe types, schedules, segments or rules are
                    ' processed.
                    trans.RollBack()
                    Return ImportSytemStatus.Canceled
                End Try
            Next
            ' Regenerates before committing only when something was loaded, so the new family
            ' symbols are up to date for the later stages.
            If m_Doc.IsModified Then m_Doc.Regenerate()
            trans.Commit()
        End Using

        ' Pipe types
        Using pipeTypesTrans = New Transaction(m_Doc, "Add PipeType")
            ' From here on, each stage has its own transaction. A failure rolls back only that
            ' stage and rethrows, so the stages already committed remain in the document.
            pipeTypesTrans.Start()
            For Each pipeTypeXElement In xDoc.Root.Elements("PipeType")
                Try
                    ParsePipeTypeFromXml(pipeTypeXElement)
                Catch ex As Exception
                    pipeTypesTrans.RollBack()
                    Throw
                End Try
            Next
            pipeTypesTrans.Commit()
        End Using

        ' Pipe schedule types
        Using pipeSchedulesTrans = New Transaction(m_Doc, "Add Pipe Schedules")
            pipeSchedulesTrans.Start()
            ' Schedules are created before segments because ParsePipeSegmentFromXml requires its
            ' schedule to exist and throws otherwise.
            For Each pipeScheduleXElement In xDoc.Root.Elements("PipeScheduleType")
                Try
                    ParsePipeScheduleTypeFromXml(pipeScheduleXElement)
                Catch ex As Exception
                    pipeSchedulesTrans.RollBack()
                    Throw
                End Try
            Next
            pipeSchedulesTrans.Commit()
        End Using

        ' The lookups search lists taken in the constructor: refresh them with what was just made.
        UpdatePipeTypesList()
        ' Fittings must be re-read after the family stage, since GetFittingByName, used for
        ' non-segment rules, searches only this list.
        UpdatePipeFittingsList()
        m_Materials = MaterialUtility.GetAllMaterials(m_Doc)
        m_PipeSchedules = GetAllPipeSchedules(m_Doc)

        ' Pipe segments and their sizes (sizes before fittings, which may reference them)
        Using pipeSegmentsTrans = New Transaction(m_Doc, "Add Pipe Segments")
            pipeSegmentsTrans.Start()
            For Each pipeSegmentXElement In xDoc.Root.Elements("PipeSegment")
                Try
                    ParsePipeSegmentFromXml(pipeSegmentXElement)
                Catch ex As Exception
                    pipeSegmentsTrans.RollBack()
                    Throw
                End Try
            Next
            pipeSegmentsTrans.Commit()
        End Using
        ' Refreshed again so the rule parser sees segments created in this stage.
        m_PipeSegments = GetAllPipeSegments(m_Doc)

        ' Routing preference managers
        Using routingPreferenceManagerTrans = New Transaction(m_Doc, "Add Routing Preferences")
            ' Rules need pipe types, fittings and segments that all exist by now. An
            ' ArgumentException from AddRule is reported and skipped; any other failure rolls back
            ' every rule of every manager.
            routingPreferenceManagerTrans.Start()
            For Each routingPreferenceManagerXElement In xDoc.Root.Elements("RoutingPreferenceManager")
                Try
                    ParseRoutingPreferenceManagerFromXML(routingPreferenceManagerXElement)
                Catch e As Exception
                    routingPreferenceManagerTrans.RollBack()
                    Throw
                End Try
            Next
            routingPreferenceManagerTrans.Commit()
        End Using

        ' Success is returned only when every stage passed. Failures after the family stage reach
        ' the caller as exceptions, not as a status.
        Return ImportSytemStatus.Success
    End Function

    ''' <summary>
    '''   Loads one family listed in the XML file ("..\" paths rebased on the Gravity family folder,
    '''   missing files searched by name).
    ''' </summary>
    Private Function LoadFamilyFromXml(FamilyName As String, FindFolderUtility As FindFolderUtility, UsePathBaseFamilyOther As Boolean, PathBaseFamilyOther As String,
                                       PathBaseFamilyGravity As String, ByRef StatusMessage As String) As ParseFamilyStatus
        Dim FamilyPath As String = FamilyName
        ' Substring(2) keeps the leading backslash, so the base path is expected without a
        ' trailing one. Example: base "B" and "..\Pipe\Elbow.rfa" give "B\Pipe\Elbow.rfa".
        If FamilyPath.StartsWith("..\") Then
            FamilyPath = If(UsePathBaseFamilyOther, PathBaseFamilyOther, PathBaseFamilyGravity) & FamilyPath.Substring(2)
        End If

        If Not System.IO.File.Exists(FamilyPath) Then
            ' Falls back to a search by bare file name through every base folder and sub-folder;
            ' the first match wins. FindFileFolder returns an empty string when nothing is found,
            ' which fails the next File.Exists.
            FamilyPath = FindFolderUtility.FindFileFolder(System.IO.Path.GetFileName(FamilyPath))
            If Not System.IO.File.Exists(FamilyPath) Then
                StatusMessage = "Ne trouve pas le fichier famille : " + FamilyName
                Return ParseFamilyStatus.FamilyFileNoFound
            End If
        End If

        ' The extension test ignores case, so ".RFA" is accepted.
        If String.Compare(System.IO.Path.GetExtension(FamilyPath), ".rfa", True) <> 0 Then
            StatusMessage = FamilyPath + " n'est pas un fichier famille !."
            Return ParseFamilyStatus.FamilyFileNoFamily
        End If

        ' In reload-only mode, the family is matched by its file name without extension against
        ' the project's family names. With Option Compare Text that match ignores case. A family
        ' not in the project is skipped with no dialog.
        If OnlyFamilyExist Then
            Dim Name = System.IO.Path.GetFileNameWithoutExtension(FamilyPath)
            If Not New FilteredElementCollector(m_Doc).OfClass(GetType(Family)).Any(Function(f) f.Name = Name) Then
                StatusMessage = FamilyPath + " absente du projet"
                Return ParseFamilyStatus.FamilyNoLoad
            End If
        End If

        Try
            Dim fam As Family = Nothing
            ' FamilyOption makes an already loaded family reload and overwrite its parameter
            ' values.
            m_Doc.LoadFamily(FamilyPath, New FamilyOption(), fam)
            If fam Is Nothing Then
                StatusMessage = FamilyPath + " pas chargée"
                Return ParseFamilyStatus.FamilyNoLoad
            End If
            StatusMessage = FamilyPath + " chargée"
            ' Only families that actually loaded are recorded; skipped or failed ones are not.
            ListLoadedFamiliesFiles.Add(FamilyPath)
            Return ParseFamilyStatus.FamilyLoadYes
        Catch ex As Exception
            StatusMessage = "Ne peut pas charger la famille " + FamilyName + ": " + ex.ToString()
            ShowErrorDialog(My.Resources.Cls_Tsk_LoadFamily_Title, StatusMessage)
            Return ParseFamilyStatus.FamilyNoLoad
        End Try
    End Function

    ''' <summary>Creates a pipe type (duplicate of an existing one, rules cleared) unless its name exists.</summary>
    Private Sub ParsePipeTypeFromXml(PipeTypeXElement As XElement)
        Dim PipeTypeName As XAttribute = PipeTypeXElement.Attribute(XName.Get("name"))
        ' An existing type with this name, compared case-insensitively, is left as it is: its
        ' parameters and rules are not touched.
        If GetPipeTypeByName(PipeTypeName.Value) <> ElementId.InvalidElementId Then Return
        Dim sourcePipeType As PipeType = New FilteredElementCollector(m_Doc).OfClass(GetType(PipeType)).Cast(Of PipeType)().First()
        ' The duplicate copies the source type's routing rules, so they are cleared before the
        ' XML's rules are added in the last stage.
        Dim copyPipeType = TryCast(sourcePipeType.Duplicate(PipeTypeName.Value), PipeType)
        ClearRoutingPreferenceRules(copyPipeType)
        ' Each of these five parameters is always written; an absent XML attribute writes an empty
        ' string.
        AddOptionalParameter(copyPipeType, BuiltInParameter.ALL_MODEL_MANUFACTURER, PipeTypeXElement.Attribute(XName.Get("manufacturer")))
        AddOptionalParameter(copyPipeType, BuiltInParameter.ALL_MODEL_DESCRIPTION, PipeTypeXElement.Attribute(XName.Get("description")))
        AddOptionalParameter(copyPipeType, BuiltInParameter.ALL_MODEL_MODEL, PipeTypeXElement.Attribute(XName.Get("model")))
        AddOptionalParameter(copyPipeType, BuiltInParameter.ALL_MODEL_TYPE_COMMENTS, PipeTypeXElement.Attribute(XName.Get("comments")))
        AddOptionalParameter(copyPipeType, BuiltInParameter.ALL_MODEL_URL, PipeTypeXElement.Attribute(XName.Get("url")))
        ' Refreshed so ParseRoutingPreferenceManagerFromXML and a repeated name later in the XML
        ' find the new type.
        UpdatePipeTypesList()
    End Sub

    ''' <summary>
    ''' Sets the parameter when get_Parameter finds it on the type; otherwise a new one is added
    ''' through AddParameter. A Nothing attribute becomes an empty string.
    ''' </summary>
    Private Shared Sub AddOptionalParameter(PipeType As PipeType, Bip As BuiltInParameter, Value As XAttribute)
        Dim Param = PipeType.get_Parameter(Bip)
        If Param IsNot Nothing Then
            Param.Set(If(Value Is Nothing, "", Value.Value))
        Else
            PipeType.AddParameter(New Parameter(Bip, If(Value Is Nothing, "", Value.Value)))
        End If
    End Sub

    'Remove all preference rules of the duplicated type.
    Private Shared Sub ClearRoutingPreferenceRules(PipeType As PipeType)
        ' Walks every group value of the enumeration so no rule from the duplicated source
        ' survives.
        For Each ruleGroupType As RoutingPreferenceRuleGroupType In [Enum].GetValues(GetType(RoutingPreferenceRuleGroupType))
            Dim numberOfExistingRule As Integer = PipeType.RoutingPreferenceManager.GetNumberOfRules(ruleGroupType)
            ' The count is captured first and index 0 is removed each time, because every removal
            ' shifts the remaining rules down. Example: 3 rules lead to RemoveRule(group, 0) three
            ' times.
            For i = 1 To numberOfExistingRule
                PipeType.RoutingPreferenceManager.RemoveRule(ruleGroupType, 0)
            Next
        Next
    End Sub

    Private Sub ParsePipeScheduleTypeFromXml(PipeScheduleXElement As XElement)
        Dim Name = PipeScheduleXElement.Attribute(XName.Get("name")).Value
        ' A schedule is created only when no schedule of that name exists. The list is refreshed
        ' so a repeated name in the XML is not created twice.
        If GetPipeScheduleByName(Name) = ElementId.InvalidElementId Then
            PipeScheduleType.Create(m_Doc, Name)
            m_PipeSchedules = GetAllPipeSchedules(m_Doc)
        End If
    End Sub

    ''' <summary>
    ''' A segment is found by material and schedule; a found one gets the sizes it lacks, else it is
    ''' created (with the material when the project has none of that name).
    ''' </summary>
    Private Sub ParsePipeSegmentFromXml(SegmentXElement As XElement)
        Dim materialName = SegmentXElement.Attribute(XName.Get("materialName")).Value
        Dim scheduleName = SegmentXElement.Attribute(XName.Get("pipeScheduleTypeName")).Value
        Dim roughnessValue = SegmentXElement.Attribute(XName.Get("roughness")).Value
        Dim roughness As Double
        ' Roughness must parse with the invariant culture and be greater than zero. "0.0015" is
        ' accepted; "0,0015" and "0" throw.
        If Not Double.TryParse(roughnessValue, NumberStyles.Float, CultureInfo.InvariantCulture, roughness) OrElse roughness <= 0 Then _
            Throw New RoutingPreferenceDataException("Rugosité non valide dans : " + SegmentXElement.ToString())

        Dim materialId As ElementId = GetMaterialByName(materialName)
        ' A missing material is created with just its name, and the list is refreshed for the
        ' following segments.
        If materialId = ElementId.InvalidElementId Then
            materialId = Material.Create(m_Doc, materialName)
            m_Materials = MaterialUtility.GetAllMaterials(m_Doc)
        End If
        Dim scheduleId As ElementId = GetPipeScheduleByName(scheduleName)
        If scheduleId = ElementId.InvalidElementId Then _
            Throw New RoutingPreferenceDataException("Impossible de trouver le type d'épaisseur (schedule) : " + scheduleName + " dans : " + SegmentXElement.ToString())

        Dim sizes As New List(Of MEPSize)
        ' Every child element is read as a size, whatever its element name.
        For Each sizeXNode In SegmentXElement.Nodes()
            If TypeOf sizeXNode Is XElement Then sizes.Add(ParseMEPSizeFromXml(TryCast(sizeXNode, XElement), m_Doc))
        Next

        ' Segments are matched by material and schedule ids, not by name; the first match is used.
        Dim segment As PipeSegment = m_PipeSegments.FirstOrDefault(Function(s) s.MaterialId = materialId AndAlso s.ScheduleTypeId = scheduleId)
        If segment Is Nothing Then
            segment = PipeSegment.Create(m_Doc, materialId, scheduleId, sizes)
            ' Roughness is set only on a newly created segment; an existing segment keeps its own.
            segment.Roughness = CsRoutingUnitConvert.ConvertValueToFeet(roughness, m_Doc)
            m_PipeSegments = GetAllPipeSegments(m_Doc)
        Else
            Dim existing = segment.GetSizes()
            For Each size In sizes
                ' Sizes are in feet on both sides, since ParseMEPSizeFromXml converts them. An XML
                ' size whose nominal diameter is within 1e-9 ft of an existing one is skipped.
                ' Example: an existing 0.5 ft size blocks a new 0.5 ft size.
                If Not existing.Any(Function(s) Math.Abs(s.NominalDiameter - size.NominalDiameter) < 0.000000001) Then segment.AddSize(size)
            Next
        End If
    End Sub

    ''' <summary>
    ''' All five attributes are required. Diameters use the invariant culture and are converted to
    ''' feet; the flags accept "true"/"false" in any case.
    ''' </summary>
    Private Shared Function ParseMEPSizeFromXml(sizeXElement As XElement, document As Document) As MEPSize
        Dim nominalDiameterAttribute As XAttribute = sizeXElement.Attribute(XName.Get("nominalDiameter"))
        Dim internalDiameterAttribute As XAttribute = sizeXElement.Attribute(XName.Get("innerDiameter"))
        Dim externalDiameterAttribute As XAttribute = sizeXElement.Attribute(XName.Get("outerDiameter"))
        Dim usedInSizeListsAttribute As XAttribute = sizeXElement.Attribute(XName.Get("usedInSizeLists"))
        Dim usedInSizingAttribute As XAttribute = sizeXElement.Attribute(XName.Get("usedInSizing"))
        Dim nominalDiameter, internalDiameter, externalDiameter As Double
        Dim usedInSizeLists, usedInSizing As Boolean
        If Not Double.TryParse(nominalDiameterAttribute.Value, NumberStyles.Float, CultureInfo.InvariantCulture, nominalDiameter) OrElse
           Not Double.TryParse(internalDiameterAttribute.Value, NumberStyles.Float, CultureInfo.InvariantCulture, internalDiameter) OrElse
           Not Double.TryParse(externalDiameterAttribute.Value, NumberStyles.Float, CultureInfo.InvariantCulture, externalDiameter) OrElse
           Not Boolean.TryParse(usedInSizeListsAttribute.Value, usedInSizeLists) OrElse
           Not Boolean.TryParse(usedInSizingAttribute.Value, usedInSizing) Then _
            Throw New RoutingPreferenceDataException("Cannot parse MEPSize attributes:" + sizeXElement.ToString())
        Try
            Return New MEPSize(CsRoutingUnitConvert.ConvertValueToFeet(nominalDiameter, document),
                               CsRoutingUnitConvert.ConvertValueToFeet(internalDiameter, document),
                               CsRoutingUnitConvert.ConvertValueToFeet(externalDiameter, document),
                               usedInSizeLists, usedInSizing)
        Catch e As Exception
            ' An MEPSize constructor failure is rewrapped, and the message shows the unconverted
            ' XML values.
            Throw New RoutingPreferenceDataException("Invalid MEPSize values: " + nominalDiameter.ToString() + ", " + internalDiameter.ToString() + ", " + externalDiameter.ToString())
        End Try
    End Function

    ''' <summary>Sets the junction type and adds the XML's rules a pipe type's groups do not hold yet.</summary>
    Private Sub ParseRoutingPreferenceManagerFromXML(routingPreferenceManagerXElement As XElement)
        Dim pipeTypeNameAttribute As XAttribute = routingPreferenceManagerXElement.Attribute(XName.Get("pipeTypeName"))
        Dim preferredJunctionString As String = routingPreferenceManagerXElement.Attribute(XName.Get("preferredJunctionType")).Value
        Dim preferredJunction As PreferredJunctionType
        ' Enum.TryParse is called without ignoreCase, so the junction name must match the enum
        ' member's case; a numeric string is also accepted.
        If Not [Enum].TryParse(Of PreferredJunctionType)(preferredJunctionString, preferredJunction) Then
            Throw New RoutingPreferenceDataException("Type de jonction préféré non valide dans : " + routingPreferenceManagerXElement.ToString())
        End If
        ' The pipe type must already exist, either in the project or from the pipe type stage;
        ' otherwise the whole rules stage fails.
        Dim existingPipeTypeId As ElementId = GetPipeTypeByName(pipeTypeNameAttribute.Value)
        If existingPipeTypeId = ElementId.InvalidElementId Then
            Throw New RoutingPreferenceDataException("Impossible de trouver le type de canalisation dans : " + routingPreferenceManagerXElement.ToString())
        End If
        Dim pipeType As PipeType = TryCast(m_Doc.GetElement(existingPipeTypeId), PipeType)
        Dim routingPreferenceManager = pipeType.RoutingPreferenceManager
        ' The junction type is set even when every rule below ends up skipped.
        routingPreferenceManager.PreferredJunctionType = preferredJunction
        ' Filled by ParseRoutingPreferenceRuleFromXML through its ByRef argument before each use.
        Dim groupType As RoutingPreferenceRuleGroupType
        For Each ruleXml In routingPreferenceManagerXElement.Nodes()
            If TypeOf ruleXml Is XElement Then
                Dim rule As XElement = TryCast(ruleXml, XElement)
                Dim partName = rule.Attribute(XName.Get("partName"))
                ' Throws when the part is not found, which aborts the whole rules stage.
                Dim newRule = ParseRoutingPreferenceRuleFromXML(rule, groupType)
                ' A group already holding the part gets no second rule (fittings by name, segments by id).
                Dim Exists As Boolean = If(groupType = RoutingPreferenceRuleGroupType.Segments,
                    Enumerable.Range(0, routingPreferenceManager.GetNumberOfRules(groupType)).Any(Function(i) routingPreferenceManager.GetRule(groupType, i).MEPPartId = newRule.MEPPartId),
                    PipePreferencesUtils.ExistPipeRule(m_Doc, routingPreferenceManager, groupType, partName.Value))
                If newRule IsNot Nothing AndAlso Not Exists Then
                    Try
                        ' AddRule appends, so a group's new rules follow any existing rules in XML
                        ' order.
                        routingPreferenceManager.AddRule(groupType, newRule)
                    Catch ex As Autodesk.Revit.Exceptions.ArgumentException
                        Dim td As New TaskDialog("Importe les systèmes")
                        ShowErrorAddRuleDialog("Ajoute une nouvelle règle de préférence de routage à un groupe",
                                               "Le raccord <" + partName.Value + "> ne sera pas ajouter au groupe <" + groupType.ToString + ">, car il ne correspont pas à ce groupe !." + vbCrLf +
                                               "Changer l'attribution du groupe dans le fichier XML ou dans la Famille du raccord.",
                                               ex.Message, td)
                    End Try
                End If
            End If
        Next
    End Sub

    Private Function ParseRoutingPreferenceRuleFromXML(ruleXElement As XElement, ByRef groupType As RoutingPreferenceRuleGroupType) As RoutingPreferenceRule
        Dim descriptionAttribute As XAttribute = ruleXElement.Attribute(XName.Get("description"))
        Dim partnameAttribute As XAttribute = ruleXElement.Attribute(XName.Get("partName"))
        Dim ruleGroupAttribute As XAttribute = ruleXElement.Attribute(XName.Get("ruleGroup"))
        Dim minimumSizeAttribute As XAttribute = ruleXElement.Attribute(XName.Get("minimumSize"))
        If Not [Enum].TryParse(Of RoutingPreferenceRuleGroupType)(ruleGroupAttribute.Value, groupType) Then _
            Throw New RoutingPreferenceDataException("Impossible d'analyser le type de groupe de règles: " + ruleGroupAttribute.Value)

        ' Segments are found by segment Name in m_PipeSegments. Other parts are found by "family
        ' type" name in m_PipeFittings. Both lists must have been refreshed after creation or
        ' loading.
        Dim partID As ElementId = If(groupType = RoutingPreferenceRuleGroupType.Segments, GetPipeSegmentByName(partnameAttribute.Value), GetFittingByName(partnameAttribute.Value))
        If partID = ElementId.InvalidElementId Then
            If groupType = RoutingPreferenceRuleGroupType.Segments Then _
                Throw New RoutingPreferenceDataException("Impossible de trouver le segment : " + partnameAttribute.Value + vbCrLf + "Est-ce le bon nom de segement ?.")
            Throw New RoutingPreferenceDataException("Impossible de trouver la pièce MEP : " + partnameAttribute.Value + vbCrLf +
                    "Est-ce le bon nom de famille, et la famille correcte est-elle chargée ?.")
        End If

        ' The description is optional and becomes an empty string.
        Dim ruleToAdd As New RoutingPreferenceRule(partID, If(descriptionAttribute Is Nothing, "", descriptionAttribute.Value))
        Dim criterion As PrimarySizeCriterion
        ' "All" and "None" are keywords, matched case-insensitively. Any other value must be a
        ' number and needs a maximumSize attribute.
        If String.Compare(minimumSizeAttribute.Value, "All", True) = 0 Then
            criterion = PrimarySizeCriterion.All()
        ElseIf String.Compare(minimumSizeAttribute.Value, "None", True) = 0 Then
            criterion = PrimarySizeCriterion.None()
        Else
            Dim maximumSizeAttribute As XAttribute = ruleXElement.Attribute(XName.Get("maximumSize"))
            Dim minimumSize, maximumSize As Double
            If maximumSizeAttribute Is Nothing OrElse
               Not Double.TryParse(minimumSizeAttribute.Value, NumberStyles.Float, CultureInfo.InvariantCulture, minimumSize) OrElse
               Not Double.TryParse(maximumSizeAttribute.Value, NumberStyles.Float, CultureInfo.InvariantCulture, maximumSize) Then _
                Throw New RoutingPreferenceDataException("Impossible d'analyser les valeurs de taille dans : " + ruleXElement.ToString())
            ' Equal bounds are allowed and give a single-size rule. Example: minimum 2 with
            ' maximum 1 throws.
            If minimumSize > maximumSize Then Throw New RoutingPreferenceDataException("Plage de taille incorrecte")
            ' Bounds are read in document units and converted to feet, the unit the routing
            ' preference checks compare in.
            criterion = New PrimarySizeCriterion(CsRoutingUnitConvert.ConvertValueToFeet(minimumSize, m_Doc), CsRoutingUnitConvert.ConvertValueToFeet(maximumSize, m_Doc))
        End If
        ' Each rule built here carries exactly one criterion.
        ruleToAdd.AddCriterion(criterion)
        Return ruleToAdd
    End Function

#Region "Lookups"
    ''' <summary>
    ''' Runs a fresh collector on every call; it is also used to refresh the cache.
    ''' </summary>
    Public Function GetAllPipeTypes(document As Document) As IEnumerable(Of PipeType)
        Return New FilteredElementCollector(document).OfClass(GetType(PipeType)).Cast(Of PipeType)().ToList()
    End Function

    Private Shared Function GetAllPipeSegments(document As Document) As IEnumerable(Of PipeSegment)
        Return New FilteredElementCollector(document).OfClass(GetType(PipeSegment)).Cast(Of PipeSegment)().ToList()
    End Function

    Private Shared Function GetAllPipeSchedules(document As Document) As IEnumerable(Of PipeScheduleType)
        Return New FilteredElementCollector(document).OfClass(GetType(PipeScheduleType)).Cast(Of PipeScheduleType)().ToList()
    End Function

    Private Sub UpdatePipeTypesList()
        m_PipeTypes = GetAllPipeTypes(m_Doc)
    End Sub

    Private Sub UpdatePipeFittingsList()
        m_PipeFittings = PipeFittingsUtility.GetAllPipeFittings(m_Doc)
    End Sub

    ''' <summary>
    ''' A linear search of the cached list. The first name match wins, and the comparison ignores
    ''' case under Option Compare Text.
    ''' </summary>
    Private Function GetPipeTypeByName(name As String) As ElementId
        For Each pipeType In m_PipeTypes
            If pipeType.Name = name Then Return pipeType.Id
        Next
        Return ElementId.InvalidElementId
    End Function

    Private Function GetPipeScheduleByName(name As String) As ElementId
        For Each schedule In m_PipeSchedules
            If schedule.Name = name Then Return schedule.Id
        Next
        Return ElementId.InvalidElementId
    End Function

    Private Function GetMaterialByName(name As String) As ElementId
        For Each mat In m_Materials
            If mat.Name = name Then Return mat.Id
        Next
        Return ElementId.InvalidElementId
    End Function

    ''' <summary>
    ''' Matches the segment's Name, which is the name a Segments rule's partName must carry.
    ''' </summary>
    Private Function GetPipeSegmentByName(name As String) As ElementId
        For Each segment In m_PipeSegments
            If segment.Name = name Then Return segment.Id
        Next
        Return ElementId.InvalidElementId
    End Function

    ''' <summary>A fitting is named "&lt;family name&gt; &lt;type name&gt;".</summary>
    Public Function GetFittingByName(name As String) As ElementId
        ' Example: family "Elbow" with type "Standard" matches partName "Elbow Standard". The
        ' match ignores case.
        For Each fitting As FamilySymbol In m_PipeFittings
            If (fitting.Family.Name + " " + fitting.Name) = name Then Return fitting.Id
        Next
        Return ElementId.InvalidElementId
    End Function
#End Region

#Region "Dialogs"
    Private Sub ShowErrorDialog(title As String, message As String)
        ' TitleAutoPrefix is off, so the title is shown exactly as given.
        Dim errorDialog As New TaskDialog(title) With {.MainInstruction = message, .TitleAutoPrefix = False, .MainIcon = TaskDialogIcon.TaskDialogIconError}
        errorDialog.Show()
    End Sub

    Private Function ShowErrorAddRuleDialog(title As String, message As String, ExMessage As String, ByRef td As TaskDialog) As TaskDialogResult
        With td
            ' The fixed Id identifies this dialog to Revit. The returned result is ignored by the
            ' caller; the dialog only informs.
            .Id = ("{066949bd-a1c1-43f6-b9c2-2403c0f790ad}")
            .MainIcon = TaskDialogIcon.TaskDialogIconWarning
            .TitleAutoPrefix = False
            .AllowCancellation = False
            .MainInstruction = title
            .MainContent = message
            .ExpandedContent = "Message d'erreur : " + ExMessage
        End With
        Return td.Show()
    End Function

    Private Function ShowErrorFileNoFoundDialog(title As String, message As String, ByRef td As TaskDialog) As TaskDialogResult
        With td
            ' AllowCancellation is False and two command links are given, so the user must pick
            ' continue or cancel all. The caller reads td.WasVerificationChecked after Show.
            .Id = ("{696dfbf4-8d29-4457-a98b-444c6df850d5}")
            .MainIcon = TaskDialogIcon.TaskDialogIconWarning
            .TitleAutoPrefix = False
            .AllowCancellation = False
            .MainInstruction = title
            .MainContent = message
            .ExpandedContent = "Certaines familles n'existent pas dans cette version !."
            .FooterText = "Choisissez l'action à exécuter..."
            .VerificationText = "Ne plus afficher ce message"
            .AddCommandLink(TaskDialogCommandLinkId.CommandLink1, "Continuer en choisissant l'action à exécuter...")
            .AddCommandLink(TaskDialogCommandLinkId.CommandLink2, "Tout Annuler...")
            .DefaultButton = TaskDialogResult.CommandLink1
        End With
        Return td.Show()
    End Function
#End Region

End Class

''' <summary>Family load options: a family already in the project is reloaded, its parameter values overwritten.</summary>
Public Class FamilyOption
    Implements IFamilyLoadOptions

    ''' <summary>
    ''' Always reloads, whether or not the family is in use, and overwrites existing parameter
    ''' values.
    ''' </summary>
    Public Function OnFamilyFound(familyInUse As Boolean, ByRef overwriteParameterValues As Boolean) As Boolean Implements IFamilyLoadOptions.OnFamilyFound
        overwriteParameterValues = True
        Return True
    End Function

    Public Function OnSharedFamilyFound(sharedFamily As Family, familyInUse As Boolean, ByRef source As FamilySource, ByRef overwriteParameterValues As Boolean) As Boolean Implements IFamilyLoadOptions.OnSharedFamilyFound
        ' For a nested shared family, takes the version from the family file being loaded and
        ' overwrites parameter values.
        source = FamilySource.Family
        overwriteParameterValues = True
        Return True
    End Function
End Class

Public Class MaterialUtility
    Public Shared Function GetAllMaterials(Doc As Document) As IEnumerable(Of Material)
        ' Every Material element in the document, as a list taken at call time.
        Return New FilteredElementCollector(Doc).OfClass(GetType(Material)).Cast(Of Material)().ToList()
    End Function
End Class

Public Class PipeFittingsUtility
    Public Shared Function GetAllPipeFittings(Doc As Document) As IEnumerable(Of FamilySymbol)
        ' Every pipe-fitting-category type (FamilySymbol) in the document, as a list taken at call
        ' time. These are the only parts GetFittingByName can resolve.
        Return New FilteredElementCollector(Doc).OfClass(GetType(FamilySymbol)).OfCategory(BuiltInCategory.OST_PipeFitting).Cast(Of FamilySymbol)().ToList()
    End Function
End Class

Public Class DuctFittingsUtility
    Public Shared Function GetAllDuctFittings(Doc As Document) As IEnumerable(Of FamilySymbol)
        ' Every family type (FamilySymbol) in the duct fitting category, as a list taken at call
        ' time.
        Return New FilteredElementCollector(Doc).OfClass(GetType(FamilySymbol)).OfCategory(BuiltInCategory.OST_DuctFitting).Cast(Of FamilySymbol)().ToList()
    End Function
End Class
