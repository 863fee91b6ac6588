' Imports duct routing preferences from an XML document into a Revit project, and exports a
' skeleton in the same format built from the project's duct fittings and duct types. The
' constructor takes snapshots of the project's ducts, duct fittings and duct types. Name lookups
' during import search these snapshots, which are refreshed only after families and duct types
' have been added. ParseAllPipingPoliciesFromXml runs in a fixed order: unit checks, family
' loading, duct type creation, MEP sizes, then routing preference rules, with family loading, duct
' types and rules each in their own transaction. Fittings are matched by the key family name, a
' space, then type name, and Option Compare Text makes the = and <> string comparisons in this
' file case-insensitive.
Option Compare Text

Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.UI
Imports Gravity.WIN.Common.Enumeration.CsParseFamilyStatus
Imports Gravity.WIN.Common.FilesFolders
Imports Gravity.WIN.Common.PublicData.CsApplicationGenerique
Imports Gravity.WIN.Common.RegistreUtils
Imports System.Globalization
Imports System.Xml
Imports System.Xml.Linq

''' <summary>
'''   Create Duct type build file from AllPipingPolicies.xml
''' </summary>
''' <remarks></remarks>
Public Class RoutingPreferenceDuctBuilder

    ''' <summary>
    ''' Target project for every read and write: all collectors, transactions and element lookups go
    ''' through it.
    ''' </summary>
    Private ReadOnly m_Doc As Document
    ''' <summary>
    ''' Add-in version string, passed as the registry section when the import reads family base
    ''' paths.
    ''' </summary>
    Private ReadOnly m_AddinVersion As String
    Dim m_Materials As IEnumerable(Of Material)
    Dim m_XmlDocument As XDocument
    Dim m_Ducts As IEnumerable(Of Duct)
    ''' <summary>
    ''' Read by ExistDuctSegment; only the DuctSegments setter assigns it, and the constructor
    ''' leaves it unset.
    ''' </summary>
    Dim m_DuctSegments As IEnumerable(Of Segment)
    ''' <summary>
    ''' Fitting symbols matched by the key Family.Name &amp; " " &amp; Name; UpdateDuctFittingsList
    ''' refreshes them after families load so that newly loaded fittings can be found.
    ''' </summary>
    Dim m_DuctFittings As IEnumerable(Of FamilySymbol)
    ''' <summary>
    ''' Duct types snapshot taken at construction; it is also reached through the DuctTypes property
    ''' and is refreshed by UpdateDuctTypesList.
    ''' </summary>
    Dim m_DuctTypes As IEnumerable(Of DuctType)

    ''' <summary>
    '''   Ctor
    ''' </summary>
    ''' <param name="Doc"></param>
    Public Sub New(Doc As Document, AddinVersion As String)
        m_Doc = Doc
        m_AddinVersion = AddinVersion
        ' Each collection is captured once here, and later changes to the project are not seen
        ' until the Update methods run again.
        m_Materials = MaterialUtility.GetAllMaterials(m_Doc)
        m_Ducts = GetAllDuct(m_Doc)
        m_DuctFittings = DuctFittingsUtility.GetAllDuctFittings(m_Doc)
        m_DuctTypes = GetAllDuctTypes(m_Doc)
    End Sub


    ''' <summary>
    '''   Parses the necessary elements from the RoutingPreferenceDataXml.xml into Revit (Duct Types, Settings, etc).
    ''' </summary>
    ''' <remarks></remarks>

    Public Function ParseAllPipingPoliciesFromXml(uiapp As UIApplication, xDoc As XDocument) As ImportSytemStatus

        ' Becomes True once the user ticks the dialog's verification box; after that, further
        ' missing family files are skipped without a prompt.
        Dim canceled As Boolean
        ' New duct types are made by duplicating an existing one, so at least one cached duct type
        ' is required before anything is written.
        If DuctTypes.Count() = 0 Then _
            Throw New RoutingPreferenceDataException("Pas de gaines définis dans ce projet. Au moins une doit être défini.")

        'Check Unit Conversion
        Dim unitDuctSize = m_Doc.GetUnits().GetFormatOptions(SpecTypeId.DuctSize) _
                                .GetUnitTypeId().TypeId
        ' The XML pipeSizeUnits value is mapped through CsRoutingUnitConvert.ForgeUnitConverter
        ' and compared with the project's duct size unit TypeId; a mismatch throws before any
        ' transaction opens, leaving the project untouched.
        Dim unitxmlDuctSize As String = CsRoutingUnitConvert _
                                .ForgeUnitConverter(xDoc.Root.Attribute("pipeSizeUnits").Value)
        Dim description As String
        If xDoc.Root.Attributes($"description").Count = 1 Then
            description = xDoc.Root.Attribute("description").Value
        End If
        If unitDuctSize <> unitxmlDuctSize Then Throw New RoutingPreferenceDataException("Les unités du fichier XML ne correspondent pas aux unités de taille de gaine courantes.")

        ' Roughness units get the same check, against the project's PipingRoughness format
        ' options.
        Dim unitDuctRoughNess = m_Doc.GetUnits().GetFormatOptions(SpecTypeId.PipingRoughness) _
                                .GetUnitTypeId().TypeId
        Dim unitxmlDuctRoughNess$ = CsRoutingUnitConvert.ForgeUnitConverter(xDoc.Root.Attribute("pipeRoughnessUnits").Value)
        If unitDuctRoughNess <> unitxmlDuctRoughNess Then Throw New RoutingPreferenceDataException("Les unités du fichier XML ne correspondent pas aux unités de rugosité actuelles.")

        'Load Duct Family
        Dim familiesFromXml = xDoc.Root.Elements("Family")

        'Get the full path for the familes
        Dim findFolderUtility As New FindFolderUtility(m_Doc.Application)
        ' Base folders for filenames that start with ..\ are read from the current user's registry
        ' under the add-in version; the Boolean decides whether LoadFamilyFromXml uses the
        ' PathBaseFamiliesSystem folder or the Gravity folder.
        Dim pathBaseFamilyGravity = CsRegistre.GetRegSZ(RegRootKey.CurrentUser, m_AddinVersion, "FAMILIES", "GravityFamilyBasePath", FileFolderAppUtils.GetFamilyBasePath(m_AddinVersion, True), False)
        Dim usePathBaseFamilyOther = CsRegistre.GetRegBool(RegRootKey.CurrentUser, m_AddinVersion, "ROUTINGPREFERENCE", "UsePathBaseFamilyOther", False)
        Dim PathBaseFamilyOther = CsRegistre.GetRegSZ(RegRootKey.CurrentUser, m_AddinVersion, "ROUTINGPREFERENCE", "PathBaseFamiliesSystem", FileFolderAppUtils.GetFamilyBasePath(m_AddinVersion, True), False)

        Dim statusLabel As String = "{0} de "
        Dim familyCount As Integer = familiesFromXml.Count
        Dim statusText As String = statusLabel + familyCount.ToString + " ..."
        Dim hwnd = uiapp.MainWindowHandle
        ' All families load in one transaction. Any exception inside the loop, including the one
        ' raised by the Tout Annuler choice, rolls back every family loaded so far, and the method
        ' returns Canceled instead of throwing, so no later stage runs.
        Using trans = New Transaction(m_Doc, My.Resources.Cls_Tsk_LoadFamiles_Transaction_Title)
            trans.Start()
            Dim familyIndex = 1
            For Each familyXElement In familiesFromXml
                Dim StatusMessage As String = String.Empty
                ' filename is required: a Family element without it fails on .Value, and the catch
                ' below turns that into a rollback and Canceled.
                Dim FamilyName = familyXElement.Attribute(XName.Get("filename")).Value
                Try
                    ' FamilyNoLoad, FamilyLoadYes and FamilyAlreadyExist continue here. A missing
                    ' file or a non-.rfa file shows a dialog; LoadFamilyFromXml shows one itself when
                    ' loading the file throws.
                    Select Case LoadFamilyFromXml(FamilyName, findFolderUtility, usePathBaseFamilyOther, PathBaseFamilyOther, pathBaseFamilyGravity, StatusMessage)
                        ' Missing file: unless prompts were turned off, the user either continues
                        ' with the next family or cancels the whole import.
                        Case ParseFamilyStatus.FamilyFileNoFound
                            ' Gérer Ignorer pour tous les cas
                            If Not canceled Then
                                Dim td As New TaskDialog(My.Resources.Cls_Tsk_ImportSystem_Title)
                                Dim tdResult = ShowErrorFileNoFoundDialog(My.Resources.Cls_Tsk_LoadFamily_Title, StatusMessage, td)
                                Select Case tdResult
                                    ' CommandLink1 continues, and a ticked verification box turns
                                    ' this prompt off for the remaining families.
                                    Case TaskDialogResult.CommandLink1
                                        'Continuer en choisissant l'action à exécuter
                                        canceled = td.WasVerificationChecked()
                                    ' This exception is caught by the loop's own handler, which
                                    ' rolls back the family transaction and returns Canceled.
                                    Case TaskDialogResult.CommandLink2
                                        'Tout Annuler...
                                        Throw New RoutingPreferenceDataException(My.Resources.Cls_Tsk_ImportSystem_Canceled_Title)
                                End Select
                            End If
                        ' A non-.rfa file only shows an error, and the loop moves on to the next
                        ' family.
                        Case ParseFamilyStatus.FamilyFileNoFamily
                            ShowErrorDialog(My.Resources.Cls_Tsk_LoadFamily_Title, StatusMessage)
                        Case ParseFamilyStatus.FamilyNoLoad
                        Case ParseFamilyStatus.FamilyLoadYes
                        Case ParseFamilyStatus.FamilyAlreadyExist
                    End Select
                Catch ex As Exception
                    ' The rollback undoes every family loaded in this transaction, not just the
                    ' one that failed.
                    trans.RollBack()
                    Dim S As TransactionStatus = trans.GetStatus
                    Dim st As String = S.ToString
                    Return ImportSytemStatus.Canceled
                End Try
                familyIndex += 1
            Next
            ' Regeneration runs only when the project changed, before the load transaction is
            ' committed.
            If m_Doc.IsModified Then m_Doc.Regenerate()
            trans.Commit()
        End Using
        ' Load Duct Types
        Dim ductTypesFromXml = xDoc.Root.Elements("PipeType")
        ' Duct types get a separate transaction. Unlike the family stage, a failure here rolls
        ' back all new types and rethrows to the caller, while the families committed above stay
        ' loaded.
        Using ductTypesTrans = New Transaction(m_Doc, "Add DuctType")
            ductTypesTrans.Start()
            For Each ductTypeXElement In ductTypesFromXml
                Try
                    ' Names that already exist are left alone, so importing the same file again
                    ' does not add duplicate types.
                    ParseDuctTypeFromXml(ductTypeXElement)
                Catch ex As Exception
                    ductTypesTrans.RollBack()
                    Throw
                End Try
            Next
            ductTypesTrans.Commit()
        End Using

        ' Load Duct Schedule Types
        ' Elle contiens des instances de PipeScheduleType.
        ' Ces PipeScheduleyes de sont pas utilisés.
        Dim ductScheduleTypesFromXml = xDoc.Root.Elements("DuctScheduleType")
        Using ductScheduleTypesTrans = New Transaction(m_Doc, "Add Duct Schedules")
            ductScheduleTypesTrans.Start()
            For Each ductScheduleTypeXElement In ductScheduleTypesFromXml

            Next
            ductScheduleTypesTrans.Commit()
        End Using

        ' The snapshots are refreshed here so that GetDuctTypeByName sees the types created above,
        ' and GetFittingByName and ExistDuctFitting see the fittings just loaded; the rule parsing
        ' below depends on both.
        UpdateDuctTypesList()
        UpdateDuctFittingsList()

        ' Each child element of a PipeSegment element is parsed as an MEP size; non-element nodes
        ' such as comments or text are skipped by the TypeOf test.
        Dim ductSegmentsFromXml = xDoc.Root.Elements("PipeSegment")

        For Each ductSegment In ductSegmentsFromXml
            Try
                Dim materialName As XAttribute = ductSegment.Attribute(XName.Get("materialName"))
                Dim scheduleTypeName As XAttribute = ductSegment.Attribute(XName.Get("pipeScheduleTypeName"))
                Dim roughNess As XAttribute = ductSegment.Attribute(XName.Get("roughness"))
                ' Must add MEPSize objects before adding any fittings, since
                ' fitting families can reference these corresponding sizes.
                For Each componentXNode In ductSegment.Nodes()
                    If TypeOf componentXNode Is XElement Then
                        ' A malformed size throws RoutingPreferenceDataException, which is
                        ' rethrown and stops the import after the earlier stages have already
                        ' committed.
                        Dim mepSize As MEPSize = ParseMEPSizeFromXml(TryCast(componentXNode, XElement), m_Doc)
                        DuctPreferencesUtils.AddNewMepSize(m_Doc, mepSize)
                    End If
                Next
            Catch e As Exception
                Throw
            End Try
        Next

        ' Load RoutingPreferenceManagers
        Dim routingPreferenceManagersFromXml = xDoc.Root.Elements("RoutingPreferenceManager")
        ' All managers share one transaction, so a single failing manager also rolls back rules
        ' already added for the others before the exception reaches the caller.
        Using routingPreferenceManagerTrans = New Transaction(m_Doc, "Add Routing Preferences")
            routingPreferenceManagerTrans.Start()
            For Each routingPreferenceManagerXElement In routingPreferenceManagersFromXml
                Try
                    ParseRoutingPreferenceManagerFromXML(routingPreferenceManagerXElement)
                Catch e As Exception
                    routingPreferenceManagerTrans.RollBack()
                    Throw
                End Try

            Next
            routingPreferenceManagerTrans.Commit()
        End Using


        ' Success is returned only when every stage finished; a failure after the family stage
        ' throws instead of returning a status.
        Return ImportSytemStatus.Success
    End Function ' ParseAllPipingPoliciesFromXml

    ''' <summary>
    ''' Builds a RoutingPreferenceBuilder root holding the project's size and roughness unit
    ''' TypeIds, one Family element per cached fitting symbol and one PipeType element per cached
    ''' duct type; no PipeSegment or RoutingPreferenceManager elements are written. pathsNotFound is
    ''' only ever set to True here, so the caller must clear it beforehand to learn whether any
    ''' family file was missing.
    ''' </summary>
    Public Function CreateXmlFromAllPipingPolicies(ByRef pathsNotFound As Boolean) As XDocument
        Dim findFolderUtility As New FindFolderUtility(m_Doc.Application)
        Dim ductPreferencesDoc As New XDocument
        Dim ductPreferencesElement As New XElement(XName.Get("RoutingPreferenceBuilder"))
        'Create PipeSize Attributes
        Dim unitSizeDuct = m_Doc.GetUnits().GetFormatOptions(SpecTypeId.DuctSize) _
                    .GetUnitTypeId().TypeId
        ductPreferencesElement.Add(New XAttribute(XName.Get("pipeSizeUnits"), unitSizeDuct))
        Dim unitRoughness = m_Doc.GetUnits().GetFormatOptions(SpecTypeId.PipingRoughness) _
                    .GetUnitTypeId().TypeId
        ductPreferencesElement.Add(New XAttribute(XName.Get("pipeRoughnessUnits"), unitRoughness))
        'Create Families Elements
        ' les fitings doivent être chargés avant les gaineTypes, sinon ça provoque un Message d'erreur d'importation dans le fichier XML
        For Each Fitting In m_DuctFittings
            ' Several types of one family produce identical Family elements, because the filename
            ' comes from the family, not the symbol: two fitting types of family Elbow give two
            ' elements with filename Elbow.rfa or its found path.
            ductPreferencesElement.Add(FindFamilyFromXml(Fitting, findFolderUtility, pathsNotFound))
        Next
        For Each ductTypeItem In m_DuctTypes
            ' Each PipeType carries only its name; manufacturer, description and the other
            ' optional attributes are not exported.
            ductPreferencesElement.Add(CreateXmlFromDuctType(ductTypeItem))
        Next
        'Create PipeScheduleType Elements
        'Les PipeShedules ne sont pas prises en charges dans cette version !
        For Each ductTypeItem In m_DuctTypes

        Next

        ' The single root element is what the import later reads through xDoc.Root.
        ductPreferencesDoc.Add(ductPreferencesElement)
        Return ductPreferencesDoc
    End Function


    ''' <summary>
    ''' Only stores and returns the document; nothing else in this class reads it.
    ''' </summary>
    Public Property XmlDocument As XDocument
        Get
            Return m_XmlDocument
        End Get
        Set(ByVal value As XDocument)
            m_XmlDocument = value
        End Set
    End Property

    ''' <summary>
    ''' ParseAllPipingPoliciesFromXml and GetDuctTypeByName read this property, so assigning it
    ''' replaces the list they search.
    ''' </summary>
    Public Property DuctTypes As IEnumerable(Of DuctType)
        Get
            Return m_DuctTypes
        End Get
        Set(ByVal value As IEnumerable(Of DuctType))
            m_DuctTypes = value
        End Set
    End Property

    Public Property Ducts As IEnumerable(Of Duct)
        Get
            Return m_Ducts
        End Get
        Set(ByVal value As IEnumerable(Of Duct))
            m_Ducts = value
        End Set
    End Property


    ''' <summary>
    ''' The only way m_DuctSegments receives a value; ExistDuctSegment loops over it while segment
    ''' rules are imported.
    ''' </summary>
    Public Property DuctSegments As IEnumerable(Of Segment)
        Get
            Return m_DuctSegments
        End Get
        Set(ByVal value As IEnumerable(Of Segment))
            m_DuctSegments = value
        End Set
    End Property


    ''' <summary>
    '''   Loads one family listed in the XML file
    ''' </summary>
    ''' <remarks></remarks>

    Private Function LoadFamilyFromXml(FamilyName As String, FindFolderUtility As FindFolderUtility, UsePathBaseFamilyOther As Boolean, PathBaseFamilyOther As String,
                                       PathBaseFamilyGravity As String, ByRef StatusMessage As String) As ParseFamilyStatus
        ' The status starts as FamilyNoLoad. AllowLoad turns False at the first failed check, so
        ' the later checks and the load are skipped and the first status message stands.
        Dim retourEnum = ParseFamilyStatus.FamilyNoLoad
        Dim AllowLoad As Boolean = True
        Dim FamilyPath As String = FamilyName

        ' A filename starting with ..\ is relative to a base folder. Substring(2) keeps the
        ' backslash, so with base B the name ..\Duct\Elbow.rfa becomes B\Duct\Elbow.rfa.
        If FamilyPath.StartsWith("..\") Then
            If UsePathBaseFamilyOther = True Then
                FamilyPath = PathBaseFamilyOther & FamilyPath.Substring(2)
            Else
                FamilyPath = PathBaseFamilyGravity & FamilyPath.Substring(2)
            End If
        End If

        ' When that path does not exist, the bare file name is searched for with
        ' FindFolderUtility.FindFileFolder; FamilyFileNoFound is returned only when that result is
        ' missing too.
        If Not System.IO.File.Exists(FamilyPath) Then
            Dim FameName As String = System.IO.Path.GetFileName(FamilyPath)
            FamilyPath = FindFolderUtility.FindFileFolder(FameName)
            If Not System.IO.File.Exists(FamilyPath) Then
                StatusMessage = "Ne trouve pas le fichier famille : " + FamilyName
                retourEnum = ParseFamilyStatus.FamilyFileNoFound
                AllowLoad = False
            End If
        End If

        ' The extension test ignores case, so .RFA passes; any other extension gives
        ' FamilyFileNoFamily.
        If (AllowLoad = True) AndAlso (String.Compare(System.IO.Path.GetExtension(FamilyPath), ".rfa", True) <> 0) Then
            StatusMessage = FamilyPath + " n'est pas un fichier famille !."
            retourEnum = ParseFamilyStatus.FamilyFileNoFamily
            AllowLoad = False
        End If

        If AllowLoad = True Then
            Try
                Dim fam As Family = Nothing
                ' FamilyOption is passed as the load options. A Nothing family after the call is
                ' reported as FamilyNoLoad, which the caller handles like a success and moves on
                ' from.
                m_Doc.LoadFamily(FamilyPath, New FamilyOption(), fam)
                If fam Is Nothing Then
                    StatusMessage = FamilyPath + " pas chargée"
                    retourEnum = ParseFamilyStatus.FamilyNoLoad
                Else
                    StatusMessage = FamilyPath + " chargée"
                    retourEnum = ParseFamilyStatus.FamilyLoadYes
                End If
            Catch ex As Exception
                ' A load exception is shown here and turned into FamilyNoLoad, so it never reaches
                ' the caller's rollback handler.
                StatusMessage = "Ne peut pas charger la famille " + FamilyName + ": " + ex.ToString()
                retourEnum = ParseFamilyStatus.FamilyNoLoad
                ShowErrorDialog(My.Resources.Cls_Tsk_LoadFamily_Title, StatusMessage)
            End Try
        End If
        Return retourEnum
    End Function ' LoadFamilyFromXml


    ''' <summary>
    ''' Looks up Family.Name &amp; ".rfa" with FindFolderUtility and writes the found path as the
    ''' filename; otherwise it writes the bare file name and sets pathNotFound. In VB a Nothing
    ''' string equals "", so a Nothing search result also takes the not-found branch.
    ''' </summary>
    Private Shared Function FindFamilyFromXml(DuctFitting As FamilySymbol, findFolderUtility As FindFolderUtility, ByRef pathNotFound As Boolean) As XElement

        Dim filename As String = findFolderUtility.FindFileFolder(DuctFitting.Family.Name + ".rfa")
        Dim nameFilename$
        If filename = "" Then
            pathNotFound = True
            nameFilename = DuctFitting.Family.Name + ".rfa"
        Else
            nameFilename = filename
        End If
        Dim familyElement As New XElement(XName.Get("Family"))
        familyElement.Add(New XAttribute(XName.Get("filename"), nameFilename))
        Return familyElement
    End Function ' FindFamilyFromXml


    ''' <summary>
    '''   Create duct types
    ''' </summary>
    ''' <remarks></remarks>

    Private Sub ParseDuctTypeFromXml(DuctTypeXElement As XElement)
        ' name is required because its .Value is read without a null check; the other five
        ' attributes may be missing.
        Dim DuctTypeName As XAttribute = DuctTypeXElement.Attribute(XName.Get("name"))
        Dim Manufacturer As XAttribute = DuctTypeXElement.Attribute(XName.Get("manufacturer"))
        Dim Description As XAttribute = DuctTypeXElement.Attribute(XName.Get("description"))
        Dim Model As XAttribute = DuctTypeXElement.Attribute(XName.Get("model"))
        Dim Comments As XAttribute = DuctTypeXElement.Attribute(XName.Get("comments"))
        Dim Url As XAttribute = DuctTypeXElement.Attribute(XName.Get("url"))
        'Verifier si le nom existe deja
        Dim existingDuctTypeId As ElementId = GetDuctTypeByName(DuctTypeName.Value)
        ' A type whose name already exists, compared case-insensitively, is left untouched:
        ' neither its parameters nor its rules change.
        If existingDuctTypeId = ElementId.InvalidElementId Then
            Dim existingDuctTypes As IEnumerable(Of DuctType) = (New FilteredElementCollector(m_Doc).OfClass(GetType(DuctType))).Cast(Of DuctType)()
            ' A round duct type is preferred as the template. Failing that, the first duct type of
            ' any shape is used, and its shape parameter is written before duplicating when it is
            ' writable. The DuctTypes count check in ParseAllPipingPoliciesFromXml requires a duct
            ' type to exist before this runs.
            Dim sourceDuctType As DuctType = existingDuctTypes.FirstOrDefault(Function(dt) dt.Shape = ConnectorProfileType.Round)
            If sourceDuctType Is Nothing Then
                ' Get first duct type to duplicate later (this new duct type will duplicate an existing duct type in a project file)
                sourceDuctType = (New FilteredElementCollector(m_Doc).OfClass(GetType(DuctType))).Cast(Of DuctType)().FirstOrDefault()
                If sourceDuctType IsNot Nothing Then
                    ' Change the shape to round by changing the shape parameter
                    Dim shapeParameter As Parameter = sourceDuctType.get_Parameter(BuiltInParameter.RBS_PIPING_SYSTEM_SHAPE)

                    If shapeParameter IsNot Nothing AndAlso Not shapeParameter.IsReadOnly Then
                        ' The value is set on the source type itself, before Duplicate runs, so
                        ' that existing project type is changed as well.
                        shapeParameter.Set(0)
                    End If
                End If
            End If
            ' Duplicate creates the new type under the XML name, inside the caller's open
            ' transaction.
            Dim copyDuctType = TryCast(sourceDuctType.Duplicate(DuctTypeName.Value), DuctType)
            ' The duplicate's rules are cleared so it starts with none; the
            ' RoutingPreferenceManager stage adds the file's rules later.
            ClearRoutingPreferenceRules(copyDuctType)
            AddOptionalParameters(copyDuctType, Manufacturer, Description, Model, Comments, Url)
        End If
    End Sub ' ParseDuctTypeFromXml


    ''' <summary>
    ''' All five parameters are always written: a missing attribute writes an empty string,
    ''' replacing whatever value the new type had.
    ''' </summary>
    Private Sub AddOptionalParameters(DuctType As DuctType, Manufacturer As XAttribute, Description As XAttribute, Model As XAttribute, Comments As XAttribute, Url As XAttribute)
        DuctType.get_Parameter(BuiltInParameter.ALL_MODEL_MANUFACTURER).Set(If(Manufacturer Is Nothing, "", Manufacturer.Value))
        DuctType.get_Parameter(BuiltInParameter.ALL_MODEL_DESCRIPTION).Set(If(Description Is Nothing, "", Description.Value))
        DuctType.get_Parameter(BuiltInParameter.ALL_MODEL_MODEL).Set(If(Model Is Nothing, "", Model.Value))
        DuctType.get_Parameter(BuiltInParameter.ALL_MODEL_TYPE_COMMENTS).Set(If(Comments Is Nothing, "", Comments.Value))
        DuctType.get_Parameter(BuiltInParameter.ALL_MODEL_URL).Set(If(Url Is Nothing, "", Url.Value))
    End Sub


    'Remove all preference rules to customize in the routing preference manager settings.
    Private Shared Sub ClearRoutingPreferenceRules(DuctType As DuctType)
        Dim removedCount As Integer
        ' Every RoutingPreferenceRuleGroupType value is visited, and each group's rule count is
        ' read once before any removal.
        For Each ruleGroupType As RoutingPreferenceRuleGroupType In [Enum].GetValues(GetType(RoutingPreferenceRuleGroupType))
            Dim numberOfExistingRule As Integer = DuctType.RoutingPreferenceManager.GetNumberOfRules(ruleGroupType)

            Dim i = 0

            ' Index 0 is removed count times because each removal shifts the remaining rules down.
            ' With 3 rules, index 0 is removed 3 times and the group ends empty, whereas removing
            ' indexes 0, 1, 2 would run past the end.
            Do While i <> numberOfExistingRule
                DuctType.RoutingPreferenceManager.RemoveRule(ruleGroupType, 0)
                i += 1
                removedCount += 1
            Loop
        Next
    End Sub


    ''' <summary>
    ''' Writes only the name attribute. Since ParseDuctTypeFromXml treats every other attribute as
    ''' optional, this element imports as a type with empty manufacturer, description, model,
    ''' comments and URL.
    ''' </summary>
    Private Shared Function CreateXmlFromDuctType(DuctType As DuctType) As XElement
        Dim DuctTypeElement As New XElement(XName.Get("PipeType"))
        DuctTypeElement.Add(New XAttribute(XName.Get("name"), DuctType.Name))
        Return DuctTypeElement
    End Function


    ''' <summary>
    '''   Create Pipe Size
    ''' </summary>
    ''' <param name="sizeXElement"></param>
    ''' <param name="document"></param>
    ''' <returns type="Autodesk.Revit.DB.MEPSize"></returns>
    ''' <remarks></remarks>
    Private Shared Function ParseMEPSizeFromXml(sizeXElement As XElement, document As Document) As MEPSize
        ' All five attributes must be present: .Value is read on each before any check, so a
        ' missing one fails with NullReferenceException rather than
        ' RoutingPreferenceDataException.
        Dim nominalDiameterAttribute As XAttribute = sizeXElement.Attribute(XName.Get("nominalDiameter"))
        Dim internalDiameterAttribute As XAttribute = sizeXElement.Attribute(XName.Get("innerDiameter"))
        Dim externalDiameterAttribute As XAttribute = sizeXElement.Attribute(XName.Get("outerDiameter"))
        Dim usedInSizeListsAttribute As XAttribute = sizeXElement.Attribute(XName.Get("usedInSizeLists"))
        Dim usedInSizingAttribute As XAttribute = sizeXElement.Attribute(XName.Get("usedInSizing"))
        Dim nominalDiameter As Double

        ' Numbers are parsed with the invariant culture, so 12.5 parses and 12,5 fails whatever
        ' the machine's regional settings; NumberStyles.Float also accepts a sign and an exponent
        ' such as 1e2.
        Dim returnNominalDiameter As Boolean = Double.TryParse(nominalDiameterAttribute.Value, NumberStyles.Float, CultureInfo.InvariantCulture, nominalDiameter)
        ' diamètre intérieur, Revit ne le renvoie pas, mais sera utile pour les futures versions
        Dim internalDiameter As Double
        Dim externalDiameter As Double
        Dim usedInSizeLists As Boolean
        Dim usedInSizing As Boolean
        Dim returnInternalDiameter As Boolean = Double.TryParse(internalDiameterAttribute.Value, NumberStyles.Float, CultureInfo.InvariantCulture, internalDiameter)
        Dim returnExternalDiameter As Boolean = Double.TryParse(externalDiameterAttribute.Value, NumberStyles.Float, CultureInfo.InvariantCulture, externalDiameter)
        ' Boolean.TryParse accepts True or False in any case with surrounding spaces; 1 or 0 fail.
        Dim returnUsedInSizeLists As Boolean = Boolean.TryParse(usedInSizeListsAttribute.Value, usedInSizeLists)
        Dim returnUsedInSizing As Boolean = Boolean.TryParse(usedInSizingAttribute.Value, usedInSizing)

        ' A single failed parse rejects the whole size, and the message echoes all five raw
        ' values.
        If Not returnNominalDiameter OrElse Not returnInternalDiameter OrElse Not returnExternalDiameter OrElse Not returnUsedInSizeLists OrElse Not returnUsedInSizing Then _
            Throw New RoutingPreferenceDataException("Cannot parse MEPSize attributes:" + nominalDiameterAttribute.Value + ", " + internalDiameterAttribute.Value + ", " +
            externalDiameterAttribute.Value + ", " + usedInSizeListsAttribute.Value + ", " + usedInSizingAttribute.Value)

        Dim mepSize As MEPSize = Nothing

        ' Diameters go through CsRoutingUnitConvert.ConvertValueToFeet with the document before
        ' MEPSize is built. A constructor failure is rethrown as RoutingPreferenceDataException
        ' showing the values as parsed, before conversion.
        Try
            'Il faut que internalDiameter soit egal a externalDiameter pour force l'epaisseur de la gaine a zero
            mepSize = New MEPSize(CsRoutingUnitConvert.ConvertValueToFeet(nominalDiameter, document),
                                  CsRoutingUnitConvert.ConvertValueToFeet(internalDiameter, document),
                                  CsRoutingUnitConvert.ConvertValueToFeet(externalDiameter, document),
                                  usedInSizeLists,
                                  usedInSizing)
        Catch e As Exception
            Throw New RoutingPreferenceDataException("Invalid MEPSize values: " + nominalDiameter.ToString() + ", " + internalDiameter.ToString() + ", " + externalDiameter.ToString())
        End Try

        Return mepSize
    End Function


    ''' <summary>
    '''   Create Routing preferences manager
    ''' </summary>
    ''' <param name="routingPreferenceManagerXElement"></param>
    ''' <remarks></remarks>
    Private Sub ParseRoutingPreferenceManagerFromXML(routingPreferenceManagerXElement As XElement)
        ' pipeTypeName and preferredJunctionType are required. This Enum.TryParse overload is
        ' case-sensitive, so the junction value must match a PreferredJunctionType member name
        ' exactly.
        Dim ductTypeNameAttribute As XAttribute = routingPreferenceManagerXElement.Attribute(XName.Get("pipeTypeName"))
        Dim preferredJunctionString As String = routingPreferenceManagerXElement.Attribute(XName.Get("preferredJunctionType")).Value
        Dim preferredJunction As PreferredJunctionType
        If Not [Enum].TryParse(Of PreferredJunctionType)(preferredJunctionString, preferredJunction) Then
            Throw New RoutingPreferenceDataException("Type de jonction préféré non valide dans : " + routingPreferenceManagerXElement.ToString())
        End If
        'Verifier si le nom existe
        Dim existingDuctTypeId As ElementId = GetDuctTypeByName(ductTypeNameAttribute.Value)
        ' The duct type must already exist, either in the project or created by the PipeType
        ' stage; the lookup searches the refreshed DuctTypes list.
        If existingDuctTypeId = ElementId.InvalidElementId Then
            Throw New RoutingPreferenceDataException("Impossible de trouver l’élément de type de gaine dans : " + routingPreferenceManagerXElement.ToString())
        End If
        'Recupere la gaine
        Dim ductType As DuctType = TryCast((m_Doc.GetElement(existingDuctTypeId)), DuctType)
        'Recupere le Gestionnaire de raccords de routage des gaines
        Dim routingPreferenceManager = ductType.RoutingPreferenceManager
        ' The junction type applies to the whole manager. Rules below are appended to whatever the
        ' type already holds, because nothing is cleared here.
        routingPreferenceManager.PreferredJunctionType = preferredJunction
        ' Set through ByRef by ParseRoutingPreferenceRuleFromXML for each rule before it is read
        ' below.
        Dim groupType As RoutingPreferenceRuleGroupType
        ' update rules list
        For Each ruleXml In routingPreferenceManagerXElement.Nodes()
            Try
                If TypeOf ruleXml Is XElement Then
                    Dim rule As XElement = TryCast(ruleXml, XElement)
                    Dim partName = rule.Attribute(XName.Get("partName"))
                    Dim groupName = rule.Attribute(XName.Get("ruleGroup"))
                    ' ParseRoutingPreferenceRuleFromXML throws when the part cannot be resolved,
                    ' so reaching the checks below means a rule was built.
                    Dim newRule = ParseRoutingPreferenceRuleFromXML(rule, groupType)
                    If newRule IsNot Nothing Then
                        If groupType = RoutingPreferenceRuleGroupType.Segments Then
                            ' A segment rule is added only when ExistDuctSegment finds the name
                            ' and DuctPreferencesUtils.ExistDuctRule reports no rule for that part
                            ' in the group; otherwise it is skipped without a message.
                            If ExistDuctSegment(partName.Value) AndAlso Not DuctPreferencesUtils.ExistDuctRule(m_Doc, routingPreferenceManager, groupType, partName.Value) Then
                                routingPreferenceManager.AddRule(groupType, newRule)
                            End If

                        Else
                            ' Fitting rules follow the same skip logic, matched on the family
                            ' name, a space, then type name key.
                            If ExistDuctFitting(partName.Value) AndAlso Not DuctPreferencesUtils.ExistDuctRule(m_Doc, routingPreferenceManager, groupType, partName.Value) Then
                                Try
                                    ' Revit raises ArgumentException when the fitting does not
                                    ' belong in this rule group. That case shows a warning and the
                                    ' loop moves on to the next rule, while any other exception
                                    ' reaches the caller's rollback.
                                    routingPreferenceManager.AddRule(groupType, newRule)
                                Catch ex As Autodesk.Revit.Exceptions.ArgumentException
                                    Dim td As New TaskDialog("Importe les systèmes")
                                    Dim ID = ShowErrorAddRuleDialog("Ajoute une nouvelle règle de préférence de routage à un groupe",
                                                                    "Le raccord <" + partName.Value + "> ne sera pas ajouter au groupe <" + groupType.ToString + ">, car il ne correspont pas à ce groupe !." + vbCrLf +
                                                                    "Changer l'attribution du groupe dans le fichier XML ou dans la Famille du raccord.",
                                                                     ex.Message, td)
                                End Try
                            End If
                        End If
                    End If
                End If
            Catch e As Exception

                Throw
            End Try
        Next
    End Sub


    Private Function ParseRoutingPreferenceRuleFromXML(ruleXElement As XElement, ByRef groupType As RoutingPreferenceRuleGroupType) As RoutingPreferenceRule
        ' Builds one rule from description, partName, ruleGroup and minimumSize, all read through
        ' .Value and therefore required; maximumSize is needed only for a numeric range. The
        ' parsed group is returned through groupType for the caller's checks.
        Dim _ruleToAdd As RoutingPreferenceRule = Nothing
        Dim partnameAttribute As XAttribute = Nothing
        Dim minimumSizeAttribute As XAttribute = Nothing
        Dim maximumSizeAttribute As XAttribute = Nothing
        Dim ruleGroupAttribute As XAttribute = Nothing
        '   Get all Elements Atributs
        Dim descriptionAttribute As XAttribute = ruleXElement.Attribute(XName.Get("description")) 'required

        partnameAttribute = ruleXElement.Attribute(XName.Get("partName")) 'required
        ruleGroupAttribute = ruleXElement.Attribute(XName.Get("ruleGroup")) 'required
        minimumSizeAttribute = ruleXElement.Attribute(XName.Get("minimumSize"))
        ' ruleGroup must name a RoutingPreferenceRuleGroupType member exactly, case included, for
        ' example Segments or Elbows.
        If Not [Enum].TryParse(Of RoutingPreferenceRuleGroupType)(ruleGroupAttribute.Value, groupType) Then _
            Throw New RoutingPreferenceDataException("Impossible d'analyser le type de groupe de règles: " + ruleGroupAttribute.Value)

        Dim partID As ElementId
        Dim description = descriptionAttribute.Value
        ' Segments resolve through GetPipeSegmentByName; every other group resolves through
        ' GetFittingByName, which matches family-and-type names in the refreshed fittings list.
        If groupType = RoutingPreferenceRuleGroupType.Segments Then
            partID = GetPipeSegmentByName(partnameAttribute.Value)
        Else
            partID = GetFittingByName(partnameAttribute.Value)
        End If
        ' An unresolved id throws with a message suited to the group, which aborts the whole
        ' manager stage.
        If partID = ElementId.InvalidElementId Then
            If groupType = RoutingPreferenceRuleGroupType.Segments Then _
               Throw New RoutingPreferenceDataException("Impossible de trouver le segment : " + partnameAttribute.Value + vbCrLf +
                    "Est-ce le bon nom de segement ?.")
            Throw New RoutingPreferenceDataException("Impossible de trouver la pièce MEP : " + partnameAttribute.Value + vbCrLf +
                    "Est-ce le bon nom de famille, et la famille correcte est-elle chargée ?.")
        End If

        _ruleToAdd = New RoutingPreferenceRule(partID, description)
        Dim criterion As PrimarySizeCriterion
        ' A minimumSize of All or None, in any letter case, sets the criterion without reading
        ' maximumSize.
        If String.Compare(minimumSizeAttribute.Value, "All", True) = 0 Then
            criterion = PrimarySizeCriterion.All()
        ElseIf String.Compare(minimumSizeAttribute.Value, "None", True) = 0 Then
            criterion = PrimarySizeCriterion.None()
        Else
            Try
                ' XElement.Attribute returns Nothing for a missing attribute rather than throwing,
                ' so the Nothing test below is what reports a missing maximumSize.
                maximumSizeAttribute = ruleXElement.Attribute(XName.Get("maximumSize"))
            Catch ex As Exception
                Throw New RoutingPreferenceDataException("Impossible d'obtenir l'attribut maximumSize dans: " + ruleXElement.ToString())
            End Try
            If maximumSizeAttribute Is Nothing Then _
                Throw New RoutingPreferenceDataException("Impossible d'obtenir l'attribut maximumSize dans: " + ruleXElement.ToString())
            Dim minimumSize As Double
            Dim maximumSize As Double
            Dim returnMinSize As Boolean = Double.TryParse(minimumSizeAttribute.Value, NumberStyles.Float, CultureInfo.InvariantCulture, minimumSize)
            Dim returnMaxSize As Boolean = Double.TryParse(maximumSizeAttribute.Value, NumberStyles.Float, CultureInfo.InvariantCulture, maximumSize)

            If Not returnMinSize OrElse Not returnMaxSize Then _
   Throw New RoutingPreferenceDataException("Impossible d'analyser les valeurs de taille:" + minimumSizeAttribute.Value + ", " + maximumSizeAttribute.Value)
            ' Equal bounds are accepted: minimum 100 with maximum 50 throws, while 100 and 100
            ' gives a one-size range. The check runs on the parsed values, before unit conversion.
            If minimumSize > maximumSize Then Throw New RoutingPreferenceDataException("Plage de taille incorrecte")
            ' Both bounds are converted with CsRoutingUnitConvert.ConvertValueToFeet for the
            ' document before PrimarySizeCriterion is built.
            minimumSize = CsRoutingUnitConvert.ConvertValueToFeet(minimumSize, m_Doc)
            maximumSize = CsRoutingUnitConvert.ConvertValueToFeet(maximumSize, m_Doc)
            criterion = New PrimarySizeCriterion(minimumSize, maximumSize)
        End If
        ' Each rule gets exactly one criterion.
        _ruleToAdd.AddCriterion(criterion)
        Return _ruleToAdd
    End Function

    Private Function GetPipeSegmentByName(name As String) As ElementId
        GetPipeSegmentByName = ElementId.InvalidElementId
    End Function


    ''' <summary>
    ''' Builds the same key that GetFittingByName matches: family name, a space, then type name, so
    ''' family Elbow with type Standard gives Elbow Standard. InvalidElementId returns an empty
    ''' string.
    ''' </summary>
    Public Function GetFittingNameById(FittingId As ElementId) As String
        Dim FittingName As String = String.Empty
        If FittingId <> ElementId.InvalidElementId Then
            Dim Fitting As FamilySymbol = TryCast(m_Doc.GetElement(FittingId), FamilySymbol)
            FittingName = Fitting.Family.Name + " " + Fitting.Name
        End If
        Return FittingName
    End Function


    ''' <summary>
    ''' Returns the first fitting whose key equals name. Under Option Compare Text the match ignores
    ''' case, so elbow standard finds Elbow Standard.
    ''' </summary>
    Public Function GetFittingByName(name As String) As ElementId
        For Each ductFitting As FamilySymbol In m_DuctFittings
            If (ductFitting.Family.Name + " " + ductFitting.Name) = name Then
                Return ductFitting.Id
            End If
        Next
        Return ElementId.InvalidElementId
    End Function

    Public Function GetAllDuct(document As Document) As IEnumerable(Of Duct)
        Dim collector = New FilteredElementCollector(document)
        collector.OfClass(GetType(Duct))
        ' ToElements materializes the result, so the returned sequence is a snapshot that does not
        ' follow later project changes.
        Return collector.ToElements().Cast(Of Duct)()
    End Function

    ''' <summary>
    ''' Same snapshot behavior as GetAllDuct, using an ElementClassFilter; UpdateDuctTypesList calls
    ''' it again after new types are created.
    ''' </summary>
    Public Function GetAllDuctTypes(document As Document) As IEnumerable(Of DuctType)
        Dim ductTypeClassFilter = New ElementClassFilter(GetType(DuctType))
        Dim collector = New FilteredElementCollector(document)
        collector.WherePasses(ductTypeClassFilter)
        Return collector.ToElements().Cast(Of DuctType)()
    End Function


#Region ""
    ''' <summary>
    ''' Uses the same key and case-insensitive matching as GetFittingByName, but scans the whole
    ''' list and only reports whether a match exists.
    ''' </summary>
    Private Function ExistDuctFitting(Name As String) As Boolean
        ExistDuctFitting = False

        For Each DuctFitting In m_DuctFittings
            If (DuctFitting.Family.Name + " " + DuctFitting.Name) = Name Then _
                ExistDuctFitting = True
        Next
    End Function

    ''' <summary>
    ''' Called after the family stage so that fittings loaded from the XML can be matched by name.
    ''' </summary>
    Private Sub UpdateDuctFittingsList()
        m_DuctFittings = DuctFittingsUtility.GetAllDuctFittings(m_Doc)
    End Sub

    ''' <summary>
    ''' Assigns through the DuctTypes property, so GetDuctTypeByName sees the types created by the
    ''' PipeType stage.
    ''' </summary>
    Private Sub UpdateDuctTypesList()
        DuctTypes = GetAllDuctTypes(m_Doc)
    End Sub

    ''' <summary>
    ''' The first case-insensitive name match wins; InvalidElementId means no duct type has that
    ''' name.
    ''' </summary>
    Private Function GetDuctTypeByName(name As String) As ElementId
        For Each ductType In DuctTypes
            If ductType.Name = name Then _
                Return ductType.Id
        Next
        Return ElementId.InvalidElementId
    End Function

    ''' <summary>
    ''' Iterates the DuctSegments property, so that property must be assigned before segment rules
    ''' are imported.
    ''' </summary>
    Private Function ExistDuctSegment(SegmentName As String) As Boolean
        ExistDuctSegment = False
        For Each Ductsegement In DuctSegments
            If Ductsegement.Name = SegmentName Then
                ExistDuctSegment = True
            End If
        Next
    End Function

    ''' <summary>
    ''' Modal error box with the given title and no automatic title prefix; it returns after the
    ''' user closes it.
    ''' </summary>
    Private Sub ShowErrorDialog(title As String, message As String)
        Dim errorDialog As TaskDialog = New TaskDialog(title)
        errorDialog.MainInstruction = message
        errorDialog.TitleAutoPrefix = False
        errorDialog.MainIcon = TaskDialogIcon.TaskDialogIconError
        errorDialog.Show()
    End Sub

    ''' <summary>
    ''' Fills the caller's TaskDialog as a warning and puts the exception text in the expandable
    ''' area. The fixed Id identifies this dialog, and AllowCancellation False removes the cancel
    ''' option.
    ''' </summary>
    Private Function ShowErrorAddRuleDialog(title As String, message As String, ExMessage As String, ByRef td As TaskDialog) As TaskDialogResult
        With td
            .Id = ("{066949bd-a1c1-43f6-b9c2-2403c0f790ad}")
            .MainIcon = TaskDialogIcon.TaskDialogIconWarning
            .TitleAutoPrefix = False
            .AllowCancellation = False
            .MainInstruction = title
            .MainContent = message
            .ExpandedContent = "Message d'erreur : " + ExMessage
        End With
        ShowErrorAddRuleDialog = td.Show()
    End Function

    ''' <summary>
    ''' Two command links and a verification box; with AllowCancellation False the result is one of
    ''' the two links, CommandLink1 by default. The caller reads WasVerificationChecked from the
    ''' same td after Show, so the dialog is passed in rather than created here.
    ''' </summary>
    Private Function ShowErrorFileNoFoundDialog(title As String, message As String, ByRef td As TaskDialog) As TaskDialogResult
        With td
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
        ShowErrorFileNoFoundDialog = td.Show()
    End Function

#End Region

End Class
