Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Gravity.API.Common
Imports Gravity.API.DataExtention
Imports Gravity.API.DataStorageSettings
Imports Gravity.API.ModularSupportSystem
Imports Gravity.WIN.Common.RegistreUtils
Imports Microsoft.Win32

''' <summary>Clamp settings, choice and update rules of Gravity.API.ModularSupportSystem (028), through the Revit stand-in.</summary>
Public Class ClampTests

    ''' <summary>
    ''' Given to each SchemaV2Constructor call in these tests; the schemas built from it are the
    ''' ones whose entities are read back on clamps and pipes, so they must match what the commands
    ''' write.
    ''' </summary>
    Private Const AppId As String = "0F3C4A52-5B0D-4D6E-9E4F-2C1B8E7A9D10"

    ''' <summary>
    ''' Builds a UIApplication whose ActiveUIDocument is a new UIDocument of doc; tests enqueue
    ''' picks and set MainWindowHandle on the object this returns, so each test keeps its own
    ''' instance for the command it runs.
    ''' </summary>
    Private Shared Function CommandData(doc As Document) As ExternalCommandData
        Return New ExternalCommandData(New UIApplication(doc.Application) With {.ActiveUIDocument = New UIDocument(doc)})
    End Function

    ''' <summary>A clamp type as the clamp families give it: pipe accessory, Api_Type CLAMP.</summary>
    Private Shared Function NewClampSymbol(doc As Document, familyName As String, symbolName As String, Optional family As Family = Nothing) As FamilySymbol
        ' One category object is shared by the new family and its type, so both report the pipe
        ' accessory category.
        Dim cat As New Category(BuiltInCategory.OST_PipeAccessory)
        If family Is Nothing Then family = doc.AddElement(New Family With {.Name = familyName, .FamilyCategory = cat})
        Dim symbol = doc.AddElement(New FamilySymbol With {.Name = symbolName, .FamilyName = familyName, .Family = family, .Category = cat})
        symbol.AddParameter(New Parameter("Api_Type", "CLAMP"))
        Return symbol
    End Function

    ''' <summary>A 10 ft pipe of diameter 0.25 ft on level "Niveau 1", along X at a height of 4 ft, with its two end connectors.</summary>
    Private Shared Function NewPipeAlongX(doc As Document) As Pipe
        Dim level = doc.AddElement(New Level With {.Name = "Niveau 1"})
        Dim pipe = doc.AddElement(New Pipe With {.Category = New Category(BuiltInCategory.OST_PipeCurves), .LevelId = level.Id, .ReferenceLevel = level,
            .Location = New LocationCurve With {.Curve = Line.CreateBound(New XYZ(0, 0, 4), New XYZ(10, 0, 4))}})
        pipe.AddParameter(New Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM, 0.25))
        ' Connector directions point out of the pipe: -X at the start (0,0,4) and +X at the end
        ' (10,0,4).
        pipe.ConnectorManager.Connectors.Insert(New Connector(pipe, New XYZ(0, 0, 4), XYZ.BasisX.Negate()))
        pipe.ConnectorManager.Connectors.Insert(New Connector(pipe, New XYZ(10, 0, 4), XYZ.BasisX))
        Return pipe
    End Function

    <Fact>
    Public Sub LoadClampsLoadsTheFamiliesOfTheClampFolderTheDocumentLacks()
        ' A fresh name per run keeps the temp folder and the registry key apart from any other run
        ' or installed settings.
        Dim Version As String = "T" & Guid.NewGuid().ToString("N")
        Dim Base As String = Path.Combine(Path.GetTempPath(), "GravityClamps" & Version)
        Directory.CreateDirectory(Path.Combine(Base, "CLAMPS"))
        ' The family files are empty; only their names decide which families the load adds.
        File.WriteAllText(Path.Combine(Base, "CLAMPS", "Collier A.rfa"), "")
        File.WriteAllText(Path.Combine(Base, "CLAMPS", "Collier B.rfa"), "")
        Try
            Using Key As RegistryKey = Registry.LocalMachine.CreateSubKey(CsRegistre.REG_KEY_GRAVITY_KEYNAME & Version & "\FAMILIES")
                Key.SetValue("GravityFamilyBasePath", Base)
            End Using
            Dim doc As New Document(New Autodesk.Revit.ApplicationServices.Application With {.VersionNumber = Version})
            ' "Collier A" is already in the document, so the load must add only "Collier B" and
            ' keep a single "Collier A".
            doc.AddElement(New Family With {.Name = "Collier A"})
            Dim message As String = String.Empty
            Assert.Equal(Result.Succeeded, New CmdLoadClamps().Execute(CommandData(doc), message, New ElementSet()))
            Assert.Equal({"Collier A", "Collier B"}, New FilteredElementCollector(doc).OfClass(GetType(Family)).Select(Function(f) f.Name).OrderBy(Function(n) n).ToArray())
            ' Reloading replaces the families in place: none is added twice.
            Assert.Equal(Result.Succeeded, New CmdReloadClamps().Execute(CommandData(doc), message, New ElementSet()))
            Assert.Equal(2, New FilteredElementCollector(doc).OfClass(GetType(Family)).Count())
        Finally
            ' Cleanup runs even when an assert fails; the False argument keeps DeleteSubKeyTree
            ' from throwing if the key was never made.
            Directory.Delete(Base, True)
            Registry.LocalMachine.DeleteSubKeyTree(CsRegistre.REG_KEY_GRAVITY_KEYNAME & Version, False)
        End Try
    End Sub

    <Fact>
    Public Sub DefaultSettingsTakeTheDefaultClampOfEachKindTheDocumentHolds()
        Dim doc As New Document()
        Dim pipeClamp = NewClampSymbol(doc, ClampsConstants.PIPE_DEFAULT_FAMILY_NAME, ClampsConstants.PIPE_DEFAULT_FAMILY_SYMBOL_NAME_1)
        ' Duct settings written beforehand with a symbol id and auto diameter on, so the reset can
        ' be seen overwriting an earlier choice.
        Dim old As New SettingsClamps(doc, BuiltInSettings.Duct) With {.DefaultFamilySymbolId = 999, .AutoDiameterOn = True}
        Assert.True(old.WriteSettings())

        Dim message As String = String.Empty
        ' One command resets the settings of both kinds, pipes and ducts.
        Assert.Equal(Result.Succeeded, New CmdSetDefautSettingsClamps().Execute(CommandData(doc), message, New ElementSet()))

        Dim pipes As New SettingsClamps(doc, BuiltInSettings.Pipe)
        ' Ids are compared as Integer: the settings store them as Integer and ElementId.Value is
        ' converted with CInt.
        Assert.Equal(CInt(pipeClamp.Id.Value), pipes.DefaultFamilySymbolId)
        Assert.Equal(CInt(pipeClamp.Family.Id.Value), pipes.DefaultFamilyId)
        ' No duct clamp of the default family: the old choice is cleared, auto diameter off.
        Dim ducts As New SettingsClamps(doc, BuiltInSettings.Duct)
        ' -1 is the value the settings hold when no clamp is chosen.
        Assert.Equal(-1, ducts.DefaultFamilySymbolId)
        Assert.False(ducts.AutoDiameterOn)
        ' A CsClampUtils read after the reset sees the pipe default as its FilterSymbol; the
        ' document holds one clamp type, so the collection has exactly one.
        Dim utils As New CsClampUtils(doc, BuiltInSettings.Pipe)
        Assert.Same(pipeClamp, utils.FilterSymbol)
        Assert.Single(utils.ClampsCollection)
    End Sub

    <Fact>
    Public Sub ListClampWritesTheClampAssignedInTheFormOnOk()
        Dim doc As New Document()
        Dim symbol = NewClampSymbol(doc, "F", "Collier")
        ' The inner call makes the family and its type D200; D400 is then added to that same
        ' family.
        Dim d400 = NewClampSymbol(doc, "Collier Bora", "D400", NewClampSymbol(doc, "Collier Bora", "D200").Family)
        Dim cd = CommandData(doc)
        Dim message As String = String.Empty
        ' A click on a grid's cell showing the text makes it the current cell.
        Dim ClickCell = Sub(form As CFListClampsV2, gridName As String, text As String)
                            Dim grid = DirectCast(form.Controls.Find(gridName, True).Single(), System.Windows.Forms.DataGridView)
                            grid.CurrentCell = grid.Rows.Cast(Of System.Windows.Forms.DataGridViewRow)().SelectMany(Function(r) r.Cells.Cast(Of System.Windows.Forms.DataGridViewCell)()).FirstOrDefault(Function(c) text.Equals(c.Value))
                        End Sub
        Using revitWindow As New System.Windows.Forms.Form(), timer As New System.Windows.Forms.Timer With {.Interval = 50}
            ' The form is shown against Revit's main window handle, so a real window handle is
            ' supplied here.
            cd.Application.MainWindowHandle = revitWindow.Handle
            ' The user picks the clamp in the list, assigns it to pipes, turns auto diameter on, assigns a type of the
            ' second family to ducts and confirms.
            AddHandler timer.Tick,
                Sub()
                    Dim form = System.Windows.Forms.Application.OpenForms.OfType(Of CFListClampsV2)().FirstOrDefault()
                    ' Ticks before the form is shown do nothing; stopping the timer first makes
                    ' the script run only once.
                    If form Is Nothing OrElse Not form.Visible Then Return
                    timer.Stop()
                    ' Clicks activate the family row, then the type's card; the form handles the card's click.
                    DirectCast(form.Controls.Find("GridFamily", True).Single(), Infragistics.Win.UltraWinGrid.UltraGrid).Rows(0).Activate()
                    Dim grid = DirectCast(form.Controls.Find("GridFamilySymbol", True).Single(), Infragistics.Win.UltraWinGrid.UltraGrid)
                    grid.Rows(0).Activate()
                    ' OnMouseClick is protected on Control, so it is reached by reflection: one
                    ' left click at (0, 0).
                    GetType(System.Windows.Forms.Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                        Invoke(grid, {New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 0, 0, 0)})
                    ' Assigns the current type to pipes before the tab changes, while the pipe
                    ' tab's selection is still current.
                    DirectCast(form.Controls.Find("BtnPipeDefault", True).Single(), System.Windows.Forms.Button).PerformClick()
                    DirectCast(form.Controls.Find("CkPipeUseAutoDiameter", True).Single(), System.Windows.Forms.CheckBox).Checked = True
                    ' On the ducts' tab, the second family, its type D400, and Appliquer.
                    DirectCast(form.Controls.Find("TabOptions", True).Single(), System.Windows.Forms.TabControl).SelectedTab = DirectCast(form.Controls.Find("TbDucts", True).Single(), System.Windows.Forms.TabPage)
                    ClickCell(form, "GridFamily", "Collier Bora")
                    ClickCell(form, "GridFamilySymbol", "D400")
                    DirectCast(form.Controls.Find("BtnDuctDefault", True).Single(), System.Windows.Forms.Button).PerformClick()
                    ' Ok closes the form, which ends the modal wait in Execute.
                    DirectCast(form.Controls.Find("BtnOk", True).Single(), System.Windows.Forms.Button).PerformClick()
                End Sub
            timer.Start()
            Assert.Equal(Result.Succeeded, New CmdListClamp().Execute(cd, message, New ElementSet()))
        End Using
        Dim pipes As New SettingsClamps(doc, BuiltInSettings.Pipe)
        ' Pipe default, family and auto diameter come from the first part of the script; the duct
        ' default comes from the second.
        Assert.Equal(CInt(symbol.Id.Value), pipes.DefaultFamilySymbolId)
        Assert.Equal(CInt(symbol.Family.Id.Value), pipes.DefaultFamilyId)
        Assert.True(pipes.AutoDiameterOn)
        ' D400, not the family's other type D200, proves the cell chosen by text is the one
        ' assigned.
        Assert.Equal(CInt(d400.Id.Value), New SettingsClamps(doc, BuiltInSettings.Duct).DefaultFamilySymbolId)
    End Sub

    <Fact>
    Public Sub TheClampIsChosenByThePipeDiameterWhenAutoDiameterIsOn()
        Dim doc As New Document()
        ' Three types of one family: the default and the two that auto diameter picks between.
        Dim def = NewClampSymbol(doc, "F", "Défaut")
        Dim small = NewClampSymbol(doc, "F", "Petit")
        Dim big = NewClampSymbol(doc, "F", "Grand")
        ' Without a default clamp the user is asked; the first link cancels for a pipe.
        Assert.Null(CsPlaceClampUtils.GetClampFamilySymbol(doc, New CsClampUtils(doc, BuiltInSettings.Pipe), 60, SelectedConduitType.Pipe))

        ' AutoBigDiameter 50 splits the diameters: at 50 or more the Up type is taken, below it
        ' the Dw type.
        Dim s As New SettingsClamps(doc, BuiltInSettings.Pipe) With {
            .DefaultFamilySymbolId = CInt(def.Id.Value), .AutoDiameterOn = True, .AutoBigDiameter = 50,
            .AutoDiameterDwFamilySymbolId = CInt(small.Id.Value), .AutoDiameterUpFamilySymbolId = CInt(big.Id.Value)}
        Assert.True(s.WriteSettings())
        Dim utils As New CsClampUtils(doc, BuiltInSettings.Pipe)
        ' Found because the written default symbol id is an element of the document.
        Assert.Equal(ClampStatus.Found, utils.Status)
        ' 50 equals the threshold and gives the big type; 49.9 is just below and gives the small
        ' one, so the boundary belongs to the Up side.
        Assert.Same(big, CsPlaceClampUtils.GetClampFamilySymbol(doc, utils, 50, SelectedConduitType.Pipe))
        Assert.Same(small, CsPlaceClampUtils.GetClampFamilySymbol(doc, utils, 49.9, SelectedConduitType.Pipe))

        ' The same settings object is rewritten with auto diameter off; a fresh CsClampUtils reads
        ' it after the write, and even a diameter of 80 then gives the default type.
        s.AutoDiameterOn = False
        Assert.True(s.WriteSettings())
        Assert.Same(def, CsPlaceClampUtils.GetClampFamilySymbol(doc, New CsClampUtils(doc, BuiltInSettings.Pipe), 80, SelectedConduitType.Pipe))
        ' Only types whose anchoring kinds hold Support may go on a support.
        def.AddParameter(New Parameter("Clamp_Type", CInt(ClampForTypeInking.Wall Or ClampForTypeInking.Support)))
        small.AddParameter(New Parameter("Clamp_Type", CInt(ClampForTypeInking.Floor)))
        Assert.True(utils.IsForSupportage(def))
        Assert.False(utils.IsForSupportage(small))
        ' big has no Clamp_Type parameter at all, and that too gives False.
        Assert.False(utils.IsForSupportage(big))
    End Sub

    <Fact>
    Public Sub PlacePipeClampPutsTheClampOnThePickedPipeAxisSizedByItsDiameter()
        Dim doc As New Document()
        ' Unlike NewPipeAlongX, this level has an elevation of 1.0, while the pipe stays at z = 4.
        Dim level = doc.AddElement(New Level With {.Name = "Niveau 1", .Elevation = 1.0})
        Dim pipe = doc.AddElement(New Pipe With {.Category = New Category(BuiltInCategory.OST_PipeCurves), .LevelId = level.Id, .ReferenceLevel = level,
            .Location = New LocationCurve With {.Curve = Line.CreateBound(New XYZ(0, 0, 4), New XYZ(10, 0, 4))}})
        pipe.AddParameter(New Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM, 0.25))
        pipe.ConnectorManager.Connectors.Insert(New Connector(pipe, New XYZ(0, 0, 4), XYZ.BasisX.Negate()))
        pipe.ConnectorManager.Connectors.Insert(New Connector(pipe, New XYZ(10, 0, 4), XYZ.BasisX))
        Dim symbol = NewClampSymbol(doc, "F", "Collier")
        ' d and L_Fix start at 0 on the family, so the values checked below can only come from the
        ' command.
        symbol.Family.AddParameter(New Parameter("d", 0.0))
        symbol.Family.AddParameter(New Parameter("L_Fix", 0.0))
        ' CmdPlacePipeClamp takes its default type from the BSGeneral settings.
        Assert.True(New SettingsClamps(doc, BuiltInSettings.BSGeneral) With {.DefaultFamilySymbolId = CInt(symbol.Id.Value)}.WriteSettings())

        Dim cd = CommandData(doc)
        ' The pick lies on the pipe axis, 3 ft from its start.
        cd.Application.ActiveUIDocument.Selection.Picks.Enqueue(New Reference(pipe) With {.GlobalPoint = New XYZ(3, 0, 4)})
        Dim message As String = String.Empty
        Assert.Equal(Result.Succeeded, New CmdPlacePipeClamp().Execute(cd, message, New ElementSet()))

        Dim clamp = New FilteredElementCollector(doc).OfClass(GetType(FamilyInstance)).Cast(Of FamilyInstance)().Single()
        Assert.Same(symbol, clamp.Symbol)
        ' The command activates the type before placing it.
        Assert.True(symbol.IsActive)
        Assert.True(CsGeometrieUtils.IsEqual(New XYZ(3, 0, 4), DirectCast(clamp.Location, LocationPoint).Point))
        ' d is the pipe's diameter of 0.25 ft; L_Fix is 1.5 × 0.25 = 0.375.
        Assert.Equal(0.25, clamp.LookupParameter("d").AsDouble(), 9)
        ' The fixing rod is one and a half diameters long.
        Assert.Equal(0.375, clamp.LookupParameter("L_Fix").AsDouble(), 9)
        ' The clamp's X axis keeps the pipe's axis.
        Assert.True(clamp.GetTransform().BasisX.CrossProduct(XYZ.BasisX).IsZeroLength())
    End Sub

    <Fact>
    Public Sub APickOnThePipeSurfaceGivesTheAxisPointUnderIt()
        Dim doc As New Document()
        Dim pipe = NewPipeAlongX(doc)
        ' The click lands on the top of the pipe, 3 ft from its start; the clamp commands place the clamp at MedianLinePoint.
        Dim uiDoc As New UIDocument(doc)
        ' The pipe's radius is 0.25 / 2 = 0.125 ft, so z = 4.125 is its top; projected on the axis
        ' the point drops to (3, 0, 4).
        uiDoc.Selection.Picks.Enqueue(New Reference(pipe) With {.GlobalPoint = New XYZ(3, 0, 4.125)})
        Dim picked As New CsSelectionPipeOrDuctUtils(uiDoc, String.Empty)
        picked.SelectPipeOrDuct()
        Assert.True(CsGeometrieUtils.IsEqual(New XYZ(3, 0, 4), picked.MedianLinePoint))
    End Sub

    <Fact>
    Public Sub FindClampsCancelsWhenThePipePickIsEscaped()
        Dim doc As New Document()
        ' A 3D view is present, so the cancel comes from the pick and not from a missing view.
        doc.AddElement(New View3D())
        Dim message As String = String.Empty
        ' No pick is queued: the user presses Esc.
        Assert.Equal(Result.Cancelled, New CmdFindClamps().Execute(CommandData(doc), message, New ElementSet()))
    End Sub

    <Fact>
    Public Sub PlacePipeClampFaceCancelsQuietlyWhenTheFacePickIsEscaped()
        Dim doc As New Document()
        Dim pipe = NewPipeAlongX(doc)
        Dim symbol = NewClampSymbol(doc, "F", "Collier")
        ' CmdPlacePipeClampFace reads its default type from the ForClampAndAnchor settings.
        Assert.True(New SettingsClamps(doc, BuiltInSettings.ForClampAndAnchor) With {.DefaultFamilySymbolId = CInt(symbol.Id.Value)}.WriteSettings())

        ' The user picks the pipe, then presses Escape instead of picking the anchor face.
        Dim cd = CommandData(doc)
        ' Only one pick is queued; the second pick, for the anchor face, finds the queue empty and
        ' is taken as Escape.
        cd.Application.ActiveUIDocument.Selection.Picks.Enqueue(New Reference(pipe) With {.GlobalPoint = New XYZ(3, 0, 4)})
        Dim message As String = String.Empty
        Dim shown As New StringWriter()
        Dim console0 = Console.Out
        Console.SetOut(shown)
        Try
            Assert.Equal(Result.Cancelled, New CmdPlacePipeClampFace().Execute(cd, message, New ElementSet()))
        Finally
            Console.SetOut(console0)
        End Try
        ' Escape must end the command without the failure message and without any placed instance.
        Assert.DoesNotContain("Impossible de placer", shown.ToString())
        Assert.Empty(New FilteredElementCollector(doc).OfClass(GetType(FamilyInstance)))
    End Sub

    <Fact>
    Public Sub PlacePipeClampAutoHangsTheClampFromTheCeilingFaceAboveThePipe()
        Dim doc As New Document()
        ' The fixing face is searched in a 3D view, so the document needs one.
        doc.AddElement(New View3D())
        ' The data schemas the add-in's start registers.
        Dim clampSchema = New SchemaV2Constructor(AppId, SchemaType.ClampSchema).Schema
        Dim pipeSchema = New SchemaV2Constructor(AppId, SchemaType.PipeSchema).Schema
        Dim level = doc.AddElement(New Level With {.Name = "Niveau 1"})
        ' The system's Type is what the clamp's "Type System Dependency" receives.
        Dim system = doc.AddElement(New MEPSystem())
        system.AddParameter(New Parameter("Type", "Chauffage"))
        Dim pipe = doc.AddElement(New Pipe With {.Category = New Category(BuiltInCategory.OST_PipeCurves), .LevelId = level.Id, .ReferenceLevel = level, .MEPSystem = system,
            .Location = New LocationCurve With {.Curve = Line.CreateBound(New XYZ(0, 0, 4), New XYZ(10, 0, 4))}})
        pipe.AddParameter(New Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM, 0.25))
        pipe.ConnectorManager.Add(New Connector(pipe, New XYZ(0, 0, 4), XYZ.BasisX.Negate()))
        pipe.ConnectorManager.Add(New Connector(pipe, New XYZ(10, 0, 4), XYZ.BasisX))
        ' A floor whose underside (a face looking down) lies 2 ft above the pipe.
        Dim floor = doc.AddElement(New Element With {.Category = New Category(BuiltInCategory.OST_Floors), .GeometryElement = New GeometryElement()})
        ' The face at z = 6 lies 2 ft above the axis at z = 4, so the expected rod length is 6 − 4
        ' = 2.0.
        Dim slab As New Solid()
        slab.Faces.Append(New PlanarFace With {.Origin = New XYZ(-5, -5, 6), .FaceNormal = XYZ.BasisZ.Negate(), .BoundingBoxUV = New BoundingBoxUV(0, 0, 20, 10)})
        floor.GeometryElement.Objects.Add(slab)
        Dim symbol = NewClampSymbol(doc, "F", "Collier")
        symbol.Family.AddParameter(New Parameter("d", 0.0))
        symbol.Family.AddParameter(New Parameter("L_Fix", 0.0))
        ' Without this parameter on the family there would be nowhere to write the pipe's system
        ' type.
        symbol.Family.AddParameter(New Parameter("Type System Dependency", ""))
        ' As for CmdPlacePipeClamp, the default type comes from the BSGeneral settings.
        Assert.True(New SettingsClamps(doc, BuiltInSettings.BSGeneral) With {.DefaultFamilySymbolId = CInt(symbol.Id.Value)}.WriteSettings())

        Dim cd = CommandData(doc)
        cd.Application.ActiveUIDocument.Selection.Picks.Enqueue(New Reference(pipe) With {.GlobalPoint = New XYZ(3, 0, 4)})
        Dim message As String = String.Empty
        Assert.Equal(Result.Succeeded, New CmdPlacePipeClampAuto().Execute(cd, message, New ElementSet()))

        Dim clamp = New FilteredElementCollector(doc).OfClass(GetType(FamilyInstance)).Cast(Of FamilyInstance)().Single()
        ' The clamp sits on the axis at the pick, not on the face.
        Assert.True(CsGeometrieUtils.IsEqual(New XYZ(3, 0, 4), DirectCast(clamp.Location, LocationPoint).Point))
        ' The rod reaches the face straight above, along the clamp's -Z.
        Assert.Equal(2.0, clamp.LookupParameter("L_Fix").AsDouble(), 9)
        ' The clamp's Z points down, so its -Z points up toward the face at z = 6.
        Assert.True(clamp.GetTransform().BasisZ.IsAlmostEqualTo(XYZ.BasisZ.Negate()))
        ' The floor is recorded as the clamp's anchor.
        Assert.Equal(floor.Id, clamp.GetEntity(clampSchema).Get(Of IList(Of ElementId))("DependencyIds").Single())
    End Sub

    <Fact>
    Public Sub UpdateClampPutsTheClampBackAtItsStoredDistanceFromTheMovedPipeStart()
        Dim doc As New Document()
        doc.AddElement(New View3D())
        Dim clampSchema = New SchemaV2Constructor(AppId, SchemaType.ClampSchema).Schema
        Dim pipeSchema = New SchemaV2Constructor(AppId, SchemaType.PipeSchema).Schema
        Dim system = doc.AddElement(New MEPSystem())
        system.AddParameter(New Parameter("Type", "Chauffage"))
        Dim level = doc.AddElement(New Level With {.Name = "Niveau 1"})
        Dim pipe = doc.AddElement(New Pipe With {.Category = New Category(BuiltInCategory.OST_PipeCurves), .LevelId = level.Id, .ReferenceLevel = level, .MEPSystem = system,
            .Location = New LocationCurve With {.Curve = Line.CreateBound(New XYZ(0, 0, 4), New XYZ(10, 0, 4))}})
        pipe.AddParameter(New Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM, 0.25))
        ' The stored length of 10 ft matches the curve from x = 0 to x = 10.
        pipe.AddParameter(New Parameter(BuiltInParameter.CURVE_ELEM_LENGTH, 10.0))
        pipe.ConnectorManager.Connectors.Insert(New Connector(pipe, New XYZ(0, 0, 4), XYZ.BasisX.Negate()))
        pipe.ConnectorManager.Connectors.Insert(New Connector(pipe, New XYZ(10, 0, 4), XYZ.BasisX))
        Dim clamp = doc.AddElement(New FamilyInstance With {.Location = New LocationPoint With {.Point = New XYZ(3, 0, 4)}})
        clamp.AddParameter(New Parameter("Type System Dependency", ""))

        ' The clamp's data as the placing commands write it: its pipe, its distance from the start.
        Dim uiDoc As New UIDocument(doc)
        uiDoc.Selection.Picks.Enqueue(New Reference(pipe) With {.GlobalPoint = New XYZ(3, 0, 4)})
        Dim picked As New CsSelectionPipeOrDuctUtils(uiDoc, String.Empty)
        picked.SelectPipeOrDuct()
        ' The data is read first and the assert requires that read to succeed before
        ' SetDataExtention writes.
        Dim ext As New CsClampDataExtention(doc, "2024", picked)
        Dim errorText As String = String.Empty
        Assert.True(ext.GetDataExtention(errorText))
        ext.SetDataExtention(String.Empty, clamp, New XYZ(3, 0, 6), New List(Of ElementId), errorText)
        ' Writing sets the clamp's system type and adds its id to the pipe's ClampIds.
        Assert.True(ext.WriteDatasSuccess)
        Assert.Equal("Chauffage", clamp.LookupParameter("Type System Dependency").AsString())
        Assert.Equal(clamp.Id, pipe.GetEntity(pipeSchema).Get(Of IList(Of ElementId))("ClampIds").Single())

        ' The pipe is moved 2 ft along its axis; the clamp follows it.
        DirectCast(pipe.Location, LocationCurve).Curve = Line.CreateBound(New XYZ(2, 0, 4), New XYZ(12, 0, 4))
        Dim cd = CommandData(doc)
        ' The pick lands on the moved pipe, between its new ends at x = 2 and x = 12.
        cd.Application.ActiveUIDocument.Selection.Picks.Enqueue(New Reference(pipe) With {.GlobalPoint = New XYZ(6, 0, 4)})
        Dim message As String = String.Empty
        Assert.Equal(Result.Succeeded, New CmdUpdateClamp().Execute(cd, message, New ElementSet()))
        ' New start x = 2 plus the stored 3 ft gives x = 5.
        Assert.True(CsGeometrieUtils.IsEqual(New XYZ(5, 0, 4), DirectCast(clamp.Location, LocationPoint).Point))
    End Sub

    <Fact>
    Public Sub UpdateAllPipeFillsAMissingLengthAndGivesTheClampsThePipeSystemType()
        Dim doc As New Document()
        Dim pipeSchema = New SchemaV2Constructor(AppId, SchemaType.PipeSchema).Schema
        ' A project has a 3D view: the clamps' fixing faces are searched in it (none here).
        doc.AddElement(New View3D())
        Dim system = doc.AddElement(New MEPSystem())
        system.AddParameter(New Parameter("Type", "Eau froide"))
        ' This pipe has no connectors or level; only its curve, length and system are used by the
        ' update.
        Dim pipe = doc.AddElement(New Pipe With {.Location = New LocationCurve With {.Curve = Line.CreateBound(XYZ.Zero, New XYZ(10, 0, 0))}, .MEPSystem = system})
        pipe.AddParameter(New Parameter(BuiltInParameter.CURVE_ELEM_LENGTH, 10.0))
        ' The clamp sits at the middle of the 10 ft pipe.
        Dim clamp = doc.AddElement(New FamilyInstance With {.Location = New LocationPoint With {.Point = New XYZ(5, 0, 0)}})
        clamp.AddParameter(New Parameter("Type System Dependency", ""))
        ' A pipe without data is left alone.
        Dim other = doc.AddElement(New Pipe With {.Location = New LocationCurve With {.Curve = Line.CreateBound(XYZ.Zero, New XYZ(0, 4, 0))}, .MEPSystem = system})
        ' Made only so that its id can be stored and then deleted, leaving a dangling id in the
        ' pipe's data.
        Dim deleted = doc.AddElement(New FamilyInstance With {.Location = New LocationPoint With {.Point = New XYZ(2, 0, 0)}})

        ' PipeLength 0 is the length the update is expected to fill in.
        Dim data As New CsDataPipesUtils(doc, "2024", "2.0", SchemaGuid.SchemaV2_PipeFull, pipe) With {.PipeLength = 0}
        ' The list mixes a soon-deleted id, a live clamp and InvalidElementId, so the update must
        ' skip two ids and still reach the clamp.
        data.ClampIds = New List(Of ElementId) From {deleted.Id, clamp.Id, ElementId.InvalidElementId}
        Assert.True(data.SetDatasExtention())
        ' The user deletes the first clamp; its id stays in the pipe's data.
        doc.Delete(deleted.Id)

        Dim message As String = String.Empty
        ' The progress dialog is owned by Revit's main window; a form stands in for it.
        Using revitWindow As New System.Windows.Forms.Form()
            Dim cd = CommandData(doc)
            cd.Application.MainWindowHandle = revitWindow.Handle
            ' The command walks the document's pipes and updates those that carry data.
            Assert.Equal(Result.Succeeded, New CmdUpdateAllPipe().Execute(cd, message, New ElementSet()))
        End Using

        Dim read As New CsDataPipesUtils(doc, "2024", "2.0", SchemaGuid.SchemaV2_PipeFull, pipe)
        Assert.True(read.GetDatasExtention())
        ' The 10 ft curve length gives 10 × 304.8 = 304.8 mm... read as millimetres: 304.8 per
        ' foot, stored for the 10 ft pipe as read back here.
        Assert.Equal(304.8, read.PipeLength, 6)
        ' The live clamp gets the system's Type although a deleted id comes before it in the list.
        Assert.Equal("Eau froide", clamp.LookupParameter("Type System Dependency").AsString())
        ' The pipe without data gets no entity from the update.
        Assert.False(other.GetEntity(pipeSchema).IsValid())
    End Sub
End Class
