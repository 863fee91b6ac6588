Imports System.Xml.Linq
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Plumbing
Imports Microsoft.Win32
Imports Gravity.WIN.Common.RegistreUtils
Imports Gravity.API.RoutingPreference.Tools

Namespace RoutingPreference
    ''' <summary>
    ''' The routing-preference import of 002 (what every CmdImport* runs): the schema, the pipe and duct
    ''' builders, through the Revit stand-in. Registry and files are the test's own.
    ''' </summary>
    Public Class RoutingPreferenceBuilderTests
        Implements IDisposable

        ''' <summary>
        ''' A unique version string per test instance keeps the registry keys of separate runs
        ''' apart.
        ''' </summary>
        Private ReadOnly Version As String = "T" & Guid.NewGuid().ToString("N")
        Private ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "rp" & Guid.NewGuid().ToString("N"))
        ''' <summary>
        ''' The family files live in a Familles folder under the temporary root.
        ''' </summary>
        Private ReadOnly Families As String = Path.Combine(Root, "Familles")

        ''' <summary>
        ''' Runs before each test and prepares the registry keys and folder it needs.
        ''' </summary>
        Public Sub New()
            Directory.CreateDirectory(Families)
            ' The add-in's version key under HKLM, as the installer makes it (its values keep their defaults).
            Registry.LocalMachine.CreateSubKey(CsRegistre.REG_KEY_GRAVITY_KEYNAME & Version).Close()
            ' The user's family base path is set to the Familles folder, so the builder looks for
            ' family files there.
            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "FAMILIES", "GravityFamilyBasePath", Families)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Passing False means a missing key raises no error.
            Registry.LocalMachine.DeleteSubKeyTree(CsRegistre.REG_KEY_GRAVITY_KEYNAME & Version, False)
            Registry.CurrentUser.DeleteSubKeyTree(CsRegistre.REG_KEY_GRAVITY_KEYNAME & Version, False)
            ' The temporary root is deleted together with the family files written into it.
            Directory.Delete(Root, True)
        End Sub

        ''' <summary>A project in millimetres with one pipe type and one round duct type.</summary>
        Private Function NewProject() As Document
            ' The application's version matches the registry key made in the constructor.
            Dim doc As New Document(New Autodesk.Revit.ApplicationServices.Application With {.VersionNumber = Version})
            Dim units = doc.GetUnits()
            ' Pipe size, pipe roughness and duct size are all set to millimetres, the same units
            ' as the Xml header below.
            For Each spec In {SpecTypeId.PipeSize, SpecTypeId.PipingRoughness, SpecTypeId.DuctSize}
                units.SetFormatOptions(spec, New FormatOptions(UnitTypeId.Millimeters))
            Next
            doc.SetUnits(units)
            ' Both types get blank identity parameters, so the builder can fill manufacturer and
            ' the other fields on new types.
            For Each curveType As ElementType In {New PipeType With {.Name = "Standard"}, New DuctType With {.Name = "Rond"}}
                For Each bip In {BuiltInParameter.ALL_MODEL_MANUFACTURER, BuiltInParameter.ALL_MODEL_DESCRIPTION, BuiltInParameter.ALL_MODEL_MODEL,
                                 BuiltInParameter.ALL_MODEL_TYPE_COMMENTS, BuiltInParameter.ALL_MODEL_URL}
                    curveType.AddParameter(New Parameter(bip, ""))
                Next
                doc.AddElement(curveType)
            Next
            Return doc
        End Function

        ''' <summary>A family file (its types given to the stand-in, as Revit reads them from the file).</summary>
        Private Sub FamilyFile(Name As String, Category As BuiltInCategory, TypeName As String)
            ' The file is written so it exists on disk.
            Dim FullName = Path.Combine(Families, Name)
            File.WriteAllText(FullName, "rfa")
            ' The file's types are keyed by full path, so a load by the resolved path finds them.
            Document.FamilyFileSymbols(Path.GetFullPath(FullName)) = New List(Of FamilySymbol) From {New FamilySymbol With {.Name = TypeName, .Category = New Category(Category)}}
        End Sub

        Private Shared Function Xml(Body As String) As XDocument
            ' The file declares millimetres for sizes and roughness. NewProject's units must match
            ' for the import to proceed.
            Return XDocument.Parse("<RoutingPreferenceBuilder pipeSizeUnits=""DUT_MILLIMETERS"" pipeRoughnessUnits=""DUT_MILLIMETERS"">" & Body & "</RoutingPreferenceBuilder>")
        End Function

        ''' <summary>
        ''' There are three Family entries: one valid family, one non-family file and one missing
        ''' file. The rules name a segment as material - schedule ("PE - SDR11") and a fitting as
        ''' family and type ("Coude PE Standard").
        ''' </summary>
        Private Const PipeXml As String =
            "<Family filename=""..\Coude PE.rfa"" /><Family filename=""..\Notice.txt"" /><Family filename=""..\Absente.rfa"" />" &
            "<PipeType name=""PE-HD"" manufacturer=""Gravity"" /><PipeScheduleType name=""SDR11"" />" &
            "<PipeSegment materialName=""PE"" pipeScheduleTypeName=""SDR11"" roughness=""0.007"">" &
            "<MEPSize nominalDiameter=""110"" innerDiameter=""90"" outerDiameter=""110"" usedInSizeLists=""true"" usedInSizing=""true"" /></PipeSegment>" &
            "<RoutingPreferenceManager pipeTypeName=""PE-HD"" preferredJunctionType=""Tap"">" &
            "<RoutingPreferenceRule description="""" ruleGroup=""Segments"" partName=""PE - SDR11"" minimumSize=""All"" />" &
            "<RoutingPreferenceRule description=""PE"" ruleGroup=""Elbows"" partName=""Coude PE Standard"" minimumSize=""20"" maximumSize=""160"" />" &
            "</RoutingPreferenceManager>"

        <Fact>
        Public Sub PipeBuilderLoadsTheValidFamiliesAndMakesTypeSegmentAndRules()
            FamilyFile("Coude PE.rfa", BuiltInCategory.OST_PipeFitting, "Standard")
            File.WriteAllText(Path.Combine(Families, "Notice.txt"), "")
            Dim doc = NewProject()

            ' (ImportsUtils, which checks the file and lists the families for 029's ListFamiliesValidity
            ' window first, holds that WPF window and does not load under Mono.)
            Dim XmlDoc = Xml(PipeXml)
            ' The missing family and the non-family file are refused (the dialogs answer "continue").
            Dim Builder As New RoutingPreferencePipeBuilder(doc, Version)
            ' No UIApplication is passed to the pipe builder.
            Assert.Equal(ImportSytemStatus.Success, Builder.ParseAllPipingPoliciesFromXml(Nothing, XmlDoc))
            ' Only the valid .rfa file becomes a family in the project.
            Assert.Equal({"Coude PE"}, New FilteredElementCollector(doc).OfClass(GetType(Family)).Select(Function(f) f.Name).ToArray())
            ' The same file is the single entry in the loaded-files list.
            Assert.Single(Builder.ListLoadedFamiliesFiles)

            Dim PeHd = New FilteredElementCollector(doc).OfClass(GetType(PipeType)).Cast(Of PipeType)().Single(Function(t) t.Name = "PE-HD")
            ' The manufacturer attribute from the XML is written to the new type's parameter.
            Assert.Equal("Gravity", PeHd.get_Parameter(BuiltInParameter.ALL_MODEL_MANUFACTURER).AsString())
            Dim Manager = PeHd.RoutingPreferenceManager
            Assert.Equal(PreferredJunctionType.Tap, Manager.PreferredJunctionType)
            Dim Segment = DirectCast(doc.GetElement(Manager.GetRule(RoutingPreferenceRuleGroupType.Segments, 0).MEPPartId), PipeSegment)
            ' Worked example: 110 mm / 304.8 ≈ 0.3609 ft.
            Assert.Equal(110 / 304.8, Segment.GetSizes().Single().NominalDiameter, 9)
            Dim Elbow = Manager.GetRule(RoutingPreferenceRuleGroupType.Elbows, 0)
            Assert.Equal("Coude PE", DirectCast(doc.GetElement(Elbow.MEPPartId), FamilySymbol).Family.Name)
            Dim Range = DirectCast(Elbow.GetCriterion(0), PrimarySizeCriterion)
            ' The range 20 to 160 mm becomes about 0.0656 to 0.5249 ft.
            Assert.Equal(20 / 304.8, Range.MinimumSize, 9)
            Assert.Equal(160 / 304.8, Range.MaximumSize, 9)
            ' Only the 110 size falls within the rules, so it is the only size listed.
            Assert.Equal(110 / 304.8, Analyzer.GetAvailablePipeSegmentSizes(Manager, doc).Single(), 9)

            ' A second import adds no rule twice.
            Call New RoutingPreferencePipeBuilder(doc, Version).ParseAllPipingPoliciesFromXml(Nothing, XmlDoc)
            ' Re-running the import on the same manager leaves one rule in each group.
            Assert.Equal(1, Manager.GetNumberOfRules(RoutingPreferenceRuleGroupType.Elbows))
            Assert.Equal(1, Manager.GetNumberOfRules(RoutingPreferenceRuleGroupType.Segments))
        End Sub

        <Fact>
        Public Sub SchemaAndUnitsRefuseAFileBeforeAnythingChanges()
            Dim Message As String = Nothing
            ' The full pipe XML passes schema validation.
            Assert.True(SchemaValidationHelper.ValidateRoutingPreferenceBuilderXml(Xml(PipeXml), Message))
            Assert.False(SchemaValidationHelper.ValidateRoutingPreferenceBuilderXml(Xml("<Family />"), Message))
            ' The message names the missing filename attribute.
            Assert.Contains("filename", Message)

            ' A file in metres does not match a project in millimetres.
            Dim doc = NewProject()
            Dim InMeters = XDocument.Parse("<RoutingPreferenceBuilder pipeSizeUnits=""DUT_METERS"" pipeRoughnessUnits=""DUT_MILLIMETERS""><PipeType name=""X"" /></RoutingPreferenceBuilder>")
            ' The exception is thrown before any type is created.
            Assert.Throws(Of RoutingPreferenceDataException)(Function() New RoutingPreferencePipeBuilder(doc, Version).ParseAllPipingPoliciesFromXml(Nothing, InMeters))
            ' Only the Standard type from NewProject remains.
            Assert.Equal(1, New FilteredElementCollector(doc).OfClass(GetType(PipeType)).Count())
            ' A rule naming a fitting the project lacks stops the import.
            Dim Unknown = Xml("<PipeType name=""Y"" /><RoutingPreferenceManager pipeTypeName=""Y"" preferredJunctionType=""Tee""><RoutingPreferenceRule description="""" ruleGroup=""Elbows"" partName=""Inconnu Standard"" minimumSize=""All"" /></RoutingPreferenceManager>")
            Dim Ex = Assert.Throws(Of RoutingPreferenceDataException)(Function() New RoutingPreferencePipeBuilder(doc, Version).ParseAllPipingPoliciesFromXml(Nothing, Unknown))
            ' The exception message names the unknown part.
            Assert.Contains("Inconnu Standard", Ex.Message)
        End Sub

        <Fact>
        Public Sub AFileInMetresImportsIntoAProjectInMetres()
            Dim doc = NewProject()
            Dim units = doc.GetUnits()
            For Each spec In {SpecTypeId.PipeSize, SpecTypeId.PipingRoughness}
                units.SetFormatOptions(spec, New FormatOptions(UnitTypeId.Meters))
            Next
            ' Pipe size and roughness are set to metres, matching the file.
            doc.SetUnits(units)
            Dim InMeters = XDocument.Parse("<RoutingPreferenceBuilder pipeSizeUnits=""DUT_METERS"" pipeRoughnessUnits=""DUT_METERS""><PipeType name=""PE-HD"" /></RoutingPreferenceBuilder>")

            Assert.Equal(ImportSytemStatus.Success, New RoutingPreferencePipeBuilder(doc, Version).ParseAllPipingPoliciesFromXml(Nothing, InMeters))
            ' The project now holds Standard and PE-HD.
            Assert.Equal(2, New FilteredElementCollector(doc).OfClass(GetType(PipeType)).Count())
        End Sub

        <Fact>
        Public Sub ARuleFromSizeZeroTakesTheSizesUpToItsMaximum()
            Dim doc = NewProject()
            Dim FromZero = Xml("<PipeType name=""PE-HD"" /><PipeScheduleType name=""SDR11"" />" &
                               "<PipeSegment materialName=""PE"" pipeScheduleTypeName=""SDR11"" roughness=""0.007"">" &
                               "<MEPSize nominalDiameter=""110"" innerDiameter=""90"" outerDiameter=""110"" usedInSizeLists=""true"" usedInSizing=""true"" /></PipeSegment>" &
                               "<RoutingPreferenceManager pipeTypeName=""PE-HD"" preferredJunctionType=""Tee"">" &
                               "<RoutingPreferenceRule description="""" ruleGroup=""Segments"" partName=""PE - SDR11"" minimumSize=""0"" maximumSize=""160"" /></RoutingPreferenceManager>")

            ' A minimumSize of "0" is read as a number, not as "All".
            Call New RoutingPreferencePipeBuilder(doc, Version).ParseAllPipingPoliciesFromXml(Nothing, FromZero)

            Dim Manager = New FilteredElementCollector(doc).OfClass(GetType(PipeType)).Cast(Of PipeType)().Single(Function(t) t.Name = "PE-HD").RoutingPreferenceManager
            ' 110 mm lies between 0 and 160 mm, so it is available.
            Assert.Equal(110 / 304.8, Analyzer.GetAvailablePipeSegmentSizes(Manager, doc).Single(), 9)
        End Sub

        <Fact>
        Public Sub DuctBuilderMakesTheDuctTypeAndItsRules()
            FamilyFile("Coude Spiro.rfa", BuiltInCategory.OST_DuctFitting, "Standard")
            Dim doc = NewProject()
            ' (Its duct sizes go through DuctPreferencesUtils.AddNewMepSize, whose error box is WPF: not here.)
            Dim Spiro = Xml("<Family filename=""..\Coude Spiro.rfa"" /><PipeType name=""Spiro"" />" &
                            "<RoutingPreferenceManager pipeTypeName=""Spiro"" preferredJunctionType=""Tee"">" &
                            "<RoutingPreferenceRule description="""" ruleGroup=""Elbows"" partName=""Coude Spiro Standard"" minimumSize=""100"" maximumSize=""500"" /></RoutingPreferenceManager>")

            ' The duct builder receives a UIApplication, unlike the pipe builder.
            Assert.Equal(ImportSytemStatus.Success, New RoutingPreferenceDuctBuilder(doc, Version).ParseAllPipingPoliciesFromXml(New Autodesk.Revit.UI.UIApplication(doc.Application), Spiro))

            Dim SpiroType = New FilteredElementCollector(doc).OfClass(GetType(DuctType)).Cast(Of DuctType)().Single(Function(t) t.Name = "Spiro")
            Dim Rule = SpiroType.RoutingPreferenceManager.GetRule(RoutingPreferenceRuleGroupType.Elbows, 0)
            ' The rule points to the loaded Coude Spiro family.
            Assert.Equal("Coude Spiro", DirectCast(doc.GetElement(Rule.MEPPartId), FamilySymbol).Family.Name)
        End Sub

        <Fact>
        Public Sub DuctRuleWithAMinimumButNoMaximumIsADataError()
            FamilyFile("Coude Spiro.rfa", BuiltInCategory.OST_DuctFitting, "Standard")
            Dim doc = NewProject()
            Dim NoMaximum = Xml("<Family filename=""..\Coude Spiro.rfa"" /><PipeType name=""Spiro"" />" &
                                "<RoutingPreferenceManager pipeTypeName=""Spiro"" preferredJunctionType=""Tee"">" &
                                "<RoutingPreferenceRule description="""" ruleGroup=""Elbows"" partName=""Coude Spiro Standard"" minimumSize=""100"" /></RoutingPreferenceManager>")

            ' A minimum of 100 with no maximum makes the duct builder throw.
            Assert.Throws(Of RoutingPreferenceDataException)(Function() New RoutingPreferenceDuctBuilder(doc, Version).ParseAllPipingPoliciesFromXml(New Autodesk.Revit.UI.UIApplication(doc.Application), NoMaximum))
        End Sub

    End Class
End Namespace
