Imports Autodesk.Revit.DB
Imports Gravity.API.Parameter.Tools

Namespace ParameterTools
    ''' <summary>025's parameter tools on a family document of the Revit stand-in.</summary>
    Public Class ParameterToolsTests

        ''' <summary>
        ''' Builds an empty family document for each test. No type or parameter exists until a test
        ''' adds one, and the title gives the assigners a family file name to report.
        ''' </summary>
        Private Shared Function FamilyDocument() As Document
            Return New Document() With {.IsFamilyDocument = True, .Title = "Coude.rfa"}
        End Function

        <Fact>
        Public Sub FamilyAndSharedParametersAreAddedFromTheParameterFiles()
            ' A GUID in "N" format adds 32 hex digits to the folder name, so each run writes its
            ' two parameter files into a folder of its own.
            Dim Dir = Path.Combine(Path.GetTempPath(), "pf" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(Dir)
            Try
                ' The family parameter file: name, group, type, instance; comments and blanks skipped.
                File.WriteAllLines(Path.Combine(Dir, "FamilyParam.txt"), {
                    "# Paramètres Gravity", "",
                    "Diametre  BuiltInParameterGroup.PG_GENERAL  ParameterType.Length  True",
                    "TypeUnion PG_IDENTITY_DATA Integer False",
                    "Existant PG_GENERAL Text False"})
                ' The shared parameter file is tab-separated. A PARAM line gives a fresh GUID, the
                ' name, the data type, an empty category, the group id and a visible flag. IfcName
                ' and EAN_Code sit in group 1 ("Gravity") and Ignore sits in group 2 ("Autre"),
                ' which is how the group check below is exercised.
                File.WriteAllLines(Path.Combine(Dir, "Shared.txt"), {
                    "# This is a Revit shared parameter file.", "*META" & vbTab & "VERSION" & vbTab & "MINVERSION", "META" & vbTab & "2" & vbTab & "1",
                    "*GROUP" & vbTab & "ID" & vbTab & "NAME", "GROUP" & vbTab & "1" & vbTab & "Gravity", "GROUP" & vbTab & "2" & vbTab & "Autre",
                    "PARAM" & vbTab & Guid.NewGuid().ToString() & vbTab & "IfcName" & vbTab & "TEXT" & vbTab & vbTab & "1" & vbTab & "1",
                    "PARAM" & vbTab & Guid.NewGuid().ToString() & vbTab & "EAN_Code" & vbTab & "TEXT" & vbTab & vbTab & "1" & vbTab & "1",
                    "PARAM" & vbTab & Guid.NewGuid().ToString() & vbTab & "Ignore" & vbTab & "TEXT" & vbTab & vbTab & "2" & vbTab & "1"})
                Dim doc = FamilyDocument()
                ' Existant is added before the import so that the matching line in FamilyParam.txt
                ' finds it already present. This is why ImportCount is 2 and not 3.
                doc.FamilyManager.AddParameter("Existant", GroupTypeId.General, SpecTypeId.String.Text, False)

                ' Only the "Gravity" group is checked, so the shared import takes the group 1
                ' parameters and leaves Ignore out. Both import switches are on, so family and
                ' shared parameters go through the same run.
                Dim Assigner As New FamilyParameterAssigner(doc.Application, doc) With {
                    .ParameterFileName = "FamilyParam.txt", .ParameterFullFileName = Path.Combine(Dir, "FamilyParam.txt"),
                    .SharedFileName = "Shared.txt", .GroupCheckedItem = New List(Of String) From {"Gravity"},
                    .ImportFamilyParameters = True, .ImportSharedParameters = True}
                ' Gives the assigners an empty message buffer. The assertion at the end of the
                ' test searches this buffer for the refused line, so messages from earlier tests
                ' cannot leak into it.
                MessageManager.MessageBuff = New Text.StringBuilder()
                ' The load reads both files from Dir and must succeed before AddParameters is
                ' called. This test always calls them in that order.
                Assert.True(Assigner.LoadParametersFromFile(Dir))
                Assert.True(Assigner.AddParameters(True, True))

                ' Two new family parameters (the existing one is skipped), two shared ones of the checked group.
                Assert.Equal(2, Assigner.ImportCount)
                ' The shared count covers IfcName and EAN_Code only. Ignore belongs to the
                ' unchecked group 2.
                Assert.Equal(2, Assigner.ImportSharedCount)
                ' The test reads the parameter back by name from the family manager to check what
                ' the file line produced.
                Dim Diametre = doc.FamilyManager.get_Parameter("Diametre")
                ' The fourth field of the Diametre line is True, so the parameter is an instance
                ' parameter.
                Assert.True(Diametre.IsInstance)
                ' The line names BuiltInParameterGroup.PG_GENERAL with its enum prefix, yet the
                ' assertion expects the parameter in the Graphics group.
                Assert.Equal(GroupTypeId.Graphics, Diametre.Definition.GetGroupTypeId())
                ' ParameterType.Length on the file line becomes the Length spec.
                Assert.Equal(SpecTypeId.Length, Diametre.Definition.GetDataType())
                ' TypeUnion's last field is False, so it is added as a type parameter.
                Assert.False(doc.FamilyManager.get_Parameter("TypeUnion").IsInstance)
                ' Ifc parameters go to the IFC group as type parameters, the listed ones to identity data.
                Assert.False(doc.FamilyManager.get_Parameter("IfcName").IsInstance)
                ' The shared file marks IfcName visible and gives it no group of its own, yet the
                ' test expects it in the IFC group and as a type parameter.
                Assert.Equal(GroupTypeId.Ifc, doc.FamilyManager.get_Parameter("IfcName").Definition.GetGroupTypeId())
                ' EAN_Code is expected under identity data rather than under its shared-file group
                ' name.
                Assert.Equal(GroupTypeId.IdentityData, doc.FamilyManager.get_Parameter("EAN_Code").Definition.GetGroupTypeId())
                ' The get_Parameter call returns Nothing for a name that was never added to the
                ' family.
                Assert.Null(doc.FamilyManager.get_Parameter("Ignore"))

                ' A line without four fields stops the load with a message.
                File.AppendAllText(Path.Combine(Dir, "FamilyParam.txt"), "Incomplet PG_GENERAL" & vbCrLf)
                ' The second assigner works on a fresh family document and sets only the full file
                ' name. The appended two-field line is therefore the only thing under test here.
                Dim Second As New FamilyParameterAssigner(doc.Application, FamilyDocument()) With {
                    .ParameterFullFileName = Path.Combine(Dir, "FamilyParam.txt"), .SharedFileName = "Shared.txt"}
                ' "Incomplet PG_GENERAL" has two fields where four are needed, so the load returns
                ' False.
                Assert.False(Second.LoadParametersFromFile(Dir))
                ' The refusal is reported through the shared message buffer, and the message names
                ' the offending line.
                Assert.Contains("Incomplet", MessageManager.MessageBuff.ToString())
            Finally
                ' The temporary folder is deleted even when an assertion above throws.
                Directory.Delete(Dir, True)
            End Try
        End Sub

        ''' <summary>
        ''' The test adds parameters through ParameterUtils and reads them back. The read-back is by
        ''' name, so a missing name and an unset value both come back as Nothing.
        ''' </summary>
        <Fact>
        Public Sub XcIndexAndXParametersAreReadBackFromTheFamily()
            Dim doc = FamilyDocument()
            ' CmdAssignXcIndex: X<n>_IndexConnector and X<n>_CanBeCut are integer instance parameters whose
            ' value (current type) is read back only when it is an integer.
            Dim Index = ParameterUtils.AddFamilyParameter(doc, "X2_IndexConnector", New ForgeTypeId(), SpecTypeId.Int.Integer, True)
            ' The last argument of AddFamilyParameter (True) makes the parameter an instance
            ' parameter.
            Assert.True(Index.IsInstance)
            ' No value has been set for the current type yet, so the read gives Nothing rather
            ' than zero.
            Assert.Null(ParameterUtils.GetFamilyParameterValue(doc, doc.FamilyManager, "X2_IndexConnector"))
            doc.FamilyManager.Set(Index, 3)
            ' After Set stores the integer 3, the same read returns 3.
            Assert.Equal(3, ParameterUtils.GetFamilyParameterValue(doc, doc.FamilyManager, "X2_IndexConnector"))
            ' X9_IndexConnector was never added, so the read also gives Nothing instead of
            ' throwing.
            Assert.Null(ParameterUtils.GetFamilyParameterValue(doc, doc.FamilyManager, "X9_IndexConnector"))
            ' The lower-case name still matches, so ExistParameter compares names without regard
            ' to case.
            Assert.True(ParameterUtils.ExistParameter(doc.FamilyManager, "x2_indexconnector"))

            ' CmdXParameterAssigner: each connector's diameter gives the family parameter associated with it.
            Dim Connector = doc.AddElement(New ConnectorElement())
            Dim Other = doc.AddElement(New ConnectorElement())
            ' Each connector carries its own pipe diameter parameter, 0.1 on this one and 0.2 on
            ' the other.
            Dim Diameter = Connector.AddParameter(New Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM, 0.1))
            Other.AddParameter(New Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM, 0.2))
            Dim Dn = ParameterUtils.AddFamilyParameter(doc, "DN", GroupTypeId.Graphics, SpecTypeId.Length, False)
            ' Appending Diameter to DN's associated parameters is what links the connector's
            ' diameter to the family parameter.
            Dn.AssociatedParameters.Append(Diameter)
            ' Assert.Same checks that the lookup returns the DN object itself, not an equal copy.
            Assert.Same(Dn, ParameterUtils.GetConnectorAssociatedDiameterParameter(doc, Connector))
            ' Other's diameter has no association, so the lookup gives Nothing.
            Assert.Null(ParameterUtils.GetConnectorAssociatedDiameterParameter(doc, Other))
            ' GetAssociatedParameter resolves the same link by built-in parameter and returns only
            ' the family parameter's name.
            Assert.Equal("DN", ParameterUtils.GetAssociatedParameter(doc, Connector, BuiltInParameter.RBS_PIPE_DIAMETER_PARAM))
        End Sub

        <Fact>
        Public Sub ListingTheParametersOfAFamilyWithNoTypeSucceeds()
            Dim doc = FamilyDocument()
            ParameterUtils.AddFamilyParameter(doc, "DN", GroupTypeId.Graphics, SpecTypeId.Length, False)
            ' With no current type, any value lookup the command makes has no type to read from.
            ' The command must still finish.
            doc.FamilyManager.CurrentType = Nothing
            ' The command data is built as UIApplication to active UIDocument to the family
            ' document, the same chain the command follows to reach the family.
            Dim Data As New Autodesk.Revit.UI.ExternalCommandData(New Autodesk.Revit.UI.UIApplication(doc.Application) With {.ActiveUIDocument = New Autodesk.Revit.UI.UIDocument(doc)})
            ' Execute gets an empty message and an empty ElementSet and is expected to return
            ' Succeeded.
            Assert.Equal(Autodesk.Revit.UI.Result.Succeeded, New CmdListAllParameter().Execute(Data, String.Empty, New ElementSet()))
        End Sub

        <Fact>
        Public Sub XParameterAssignerListsTheRaccordConnectorsBesideADuctConnector()
            ' CmdXParameterAssigner first lists the "Raccord" connectors; a duct connector has no pipe diameter.
            Dim doc = FamilyDocument()
            ' The pipe connector is named "Raccord" and keeps the default domain.
            Dim Pipe = doc.AddElement(New ConnectorElement() With {.Name = "Raccord"})
            ' The second "Raccord" connector is in the HVAC domain and gets no diameter parameter.
            doc.AddElement(New ConnectorElement() With {.Name = "Raccord", .Domain = Domain.DomainHvac})
            Dim Dn = ParameterUtils.AddFamilyParameter(doc, "DN", GroupTypeId.Graphics, SpecTypeId.Length, False)
            ' Only the pipe connector's diameter is associated with DN.
            Dn.AssociatedParameters.Append(Pipe.AddParameter(New Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM, 0.1)))
            ' Single() requires exactly one listed entry: the pipe connector, which reports DN as
            ' its associated parameter.
            Assert.Equal("DN", ParameterUtils.ListElementsConnector(doc).Single().ParameterAssociatedName)
        End Sub

        <Fact>
        Public Sub ElementParametersAreReadFromAFittingWithABareK1Parameter()
            ' What the properties pane reads of a picked fitting: K1 alone carries no branch index.
            Dim doc As New Document()
            Dim Symbol = doc.AddElement(New FamilySymbol With {.Name = "PEHD", .Family = doc.AddElement(New Family With {.Name = "Coude"})})
            ' Api_Type is set on the symbol, so the instance's ApiType is read through its type.
            Symbol.AddParameter(New Parameter("Api_Type", "GBT_PEHD_Coude90"))
            Dim Fitting = doc.AddElement(New FamilyInstance With {.Symbol = Symbol, .TypeId = Symbol.Id})
            ' A K1 with no X1_ parameter beside it leaves the fitting with no branch, so AsBranch
            ' stays False.
            Fitting.AddParameter(New Parameter("K1", 0.5))
            Dim Read = New ElementParametersUtils(Fitting).ElementParameters
            Assert.Equal("GBT_PEHD_Coude90", Read.ApiType)
            Assert.False(Read.AsBranch)
        End Sub

        <Fact>
        Public Sub SuffixedXParametersAreStoredOnTheirBranch()
            ' X<n>_<suffix> goes to branch n under X_<suffix>, where the properties pane and Apply read it.
            Dim doc As New Document()
            Dim Symbol = doc.AddElement(New FamilySymbol With {.Name = "PEHD", .Family = doc.AddElement(New Family With {.Name = "Te"})})
            Dim Fitting = doc.AddElement(New FamilyInstance With {.Symbol = Symbol, .TypeId = Symbol.Id})
            ' The integer 3 stored under X3_TypeUnion is expected to read as the Soudure union
            ' type.
            Fitting.AddParameter(New Parameter("X3_TypeUnion", 3))
            ' K3 carries the same index 3 as X3_TypeUnion, so both values land on the same branch.
            Fitting.AddParameter(New Parameter("K3", 0.5))
            ' Single() checks that X3_TypeUnion and K3 produced one branch, not two.
            Dim Branch = New ElementParametersUtils(Fitting).ElementParameters.BranchColl.Single()
            Assert.Equal(3, Branch.Index)
            Assert.Equal(Gravity.WIN.Common.Enumeration.CsFittingParameterEnum.TypesUnion.Soudure, Branch.X_TypeUnion)
            ' A bare K3 is the branch's K, which Apply writes back to K3.
            Assert.Equal(0.5, Branch.K)
        End Sub

        <Fact>
        Public Sub SetXParametersRunsInAFamilyWithoutSizeTables()
            ' CmdSetXParameters in a family that has neither a lookup table nor UnionsMayBe / Table_Dim: nothing to assign.
            Dim doc = FamilyDocument()
            ' The family document has no lookup table and no UnionsMayBe or Table_Dim parameter,
            ' so the command finds nothing to assign.
            Dim Data As New Autodesk.Revit.UI.ExternalCommandData(New Autodesk.Revit.UI.UIApplication(doc.Application) With {.ActiveUIDocument = New Autodesk.Revit.UI.UIDocument(doc)})
            ' Finding nothing to assign is still a success, not a failure.
            Assert.Equal(Autodesk.Revit.UI.Result.Succeeded, New CmdSetXParameters().Execute(Data, String.Empty, New ElementSet()))
        End Sub

    End Class
End Namespace
