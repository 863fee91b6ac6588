Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Gravity.API

''' <summary>CmdPlaceUnionFitting (button BtnPlaceUnionFitting): splits the picked pipe in its middle around a union; CmdChangeTypeUnion: writes the union type chosen in its dialog.</summary>
Public Class UnionCommandTests

    <Fact>
    Public Sub SplitsThePipeAroundAUnionAndKeepsItsEndsJoined()
        Dim s As New RevitScene()
        Dim pipe = s.AddPipe(New XYZ(2, 0, 0), New XYZ(8, 0, 0))
        Dim left = s.AddFitting(New XYZ(2, 0, 0), New XYZ(2, 0, 0), XYZ.BasisX)
        Dim right = s.AddFitting(New XYZ(8, 0, 0), New XYZ(8, 0, 0), -XYZ.BasisX)
        RevitScene.Ends(pipe)(0).ConnectTo(RevitScene.Ends(left)(0))
        RevitScene.Ends(pipe)(1).ConnectTo(RevitScene.Ends(right)(0))
        s.Pick(pipe, New XYZ(5, 0, 0))

        Assert.Equal(Result.Succeeded, s.Run(New CmdPlaceUnionFitting()))

        Assert.Null(s.Doc.GetElement(pipe.Id))
        Dim pipes = s.Doc.Elements.OfType(Of Pipe)().ToList()
        Assert.Equal(2, pipes.Count)
        Dim union = s.Doc.Elements.OfType(Of FamilyInstance)().Single(Function(f) f.Id <> left.Id AndAlso f.Id <> right.Id)
        ' The union sits in the middle of the old pipe, joined to both halves.
        Assert.True(CType(union.Location, LocationPoint).Point.IsAlmostEqualTo(New XYZ(5, 0, 0), 0.01))
        Assert.All(RevitScene.Ends(union), Sub(c) Assert.True(c.IsConnected))
        ' The halves take the old pipe's diameter and stay joined to the fittings at its ends.
        Assert.All(pipes, Sub(p) Assert.Equal(0.36, p.get_Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM).AsDouble(), 6))
        Assert.True(RevitScene.Ends(left)(0).IsConnected AndAlso RevitScene.Ends(right)(0).IsConnected)
        Assert.True(RevitScene.Ends(left)(0).AllRefs.Cast(Of Connector).Any(Function(c) c.Owner.Id <> pipe.Id))
    End Sub

    ''' <summary>A fitting at x of a new type with the Api_Type and UnionsMayBe (none when Nothing) given; returns its X1_TypeUnion.</summary>
    Private Shared Function AddUnionFitting(s As RevitScene, x As Double, apiType As String, unionsMayBe As Integer?, typeUnion As Integer) As Autodesk.Revit.DB.Parameter
        Dim symbol = s.Doc.AddElement(New FamilySymbol With {.Name = apiType})
        symbol.AddParameter(New Autodesk.Revit.DB.Parameter("Api_Type", apiType))
        If unionsMayBe.HasValue Then symbol.AddParameter(New Autodesk.Revit.DB.Parameter("UnionsMayBe", unionsMayBe.Value))
        Dim fitting = s.AddFitting(New XYZ(x, 0, 0), New XYZ(x, 0, 0), XYZ.BasisX)
        fitting.Symbol = symbol : fitting.TypeId = symbol.Id
        Return fitting.AddParameter(New Autodesk.Revit.DB.Parameter("X1_TypeUnion", typeUnion))
    End Function

    ''' <summary>Runs CmdChangeTypeUnion on every fitting, selected; once its dialog shows, the user gives one answer a tick.</summary>
    Private Shared Function RunChangeTypeUnion(s As RevitScene, ParamArray answers As Action(Of CFDlgChangeUnion)()) As Result
        s.UiDoc.Selection.SetElementIds(s.Doc.Elements.OfType(Of FamilyInstance)().Select(Function(f) f.Id).ToList())
        Using revitWindow As New System.Windows.Forms.Form(), timer As New System.Windows.Forms.Timer With {.Interval = 50}
            s.Data.Application.MainWindowHandle = revitWindow.Handle
            Dim given As Integer
            AddHandler timer.Tick,
                Sub()
                    Dim form = System.Windows.Forms.Application.OpenForms.OfType(Of CFDlgChangeUnion)().FirstOrDefault()
                    If form Is Nothing OrElse Not form.Visible Then Return
                    given += 1
                    If given = answers.Length Then timer.Stop()
                    answers(given - 1)(form)
                End Sub
            timer.Start()
            Return s.Run(New CmdChangeTypeUnion())
        End Using
    End Function

    Private Shared Sub PressOk(form As CFDlgChangeUnion)
        DirectCast(form.Controls.Find("BtnOk", True).Single(), System.Windows.Forms.Button).PerformClick()
    End Sub

    <Fact>
    Public Sub ChangeTypeUnionWritesTheRowTheDialogPreselectsWhenTheUserKeepsIt()
        Dim s As New RevitScene()
        Dim joint = AddUnionFitting(s, 0, "GBT_PEHD_TE", 4, 0)
        ' The dialog opens on its first row (Bride, what UnionsMayBe 4 allows); the user answers OK.
        Assert.Equal(Result.Succeeded, RunChangeTypeUnion(s, AddressOf PressOk))
        Assert.Equal(CInt(Gravity.WIN.Common.Enumeration.CsFittingParameterEnum.TypesUnion.Bride), joint.AsInteger())
    End Sub

    <Fact>
    Public Sub ChangeTypeUnionWritesTheRowTheUserClicksAndLeavesOtherFittings()
        Dim s As New RevitScene()
        Dim pehd = AddUnionFitting(s, 0, "GBT_PEHD_Coude90", 5, 3)
        Dim steel = AddUnionFitting(s, 5, "GBT_ACIER_Coude", 5, 3)
        Dim noUnionsMayBe = AddUnionFitting(s, 10, "GBT_PEHD_Coude45", Nothing, 3)
        ' Rows Soudure | Bride: a click on Bride deselects the Windows Forms row Soudure, then selects Bride; OK on a later tick.
        Dim clickBride = Sub(form As CFDlgChangeUnion)
                             Dim rows = DirectCast(form.Controls.Find("ListView", True).Single(), System.Windows.Forms.ListView).Items
                             rows(0).Selected = False : rows(1).Selected = True
                         End Sub
        Assert.Equal(Result.Succeeded, RunChangeTypeUnion(s, clickBride, AddressOf PressOk))
        Assert.Equal(CInt(Gravity.WIN.Common.Enumeration.CsFittingParameterEnum.TypesUnion.Bride), pehd.AsInteger())
        Assert.Equal(3, steel.AsInteger())
        ' A PEHD fitting that lacks UnionsMayBe is left alone, also after one that has it.
        Assert.Equal(3, noUnionsMayBe.AsInteger())
    End Sub

    <Fact>
    Public Sub ChangeTypeUnionKeepsTheUnionOfAJointJoinedToAnotherFitting()
        Dim s As New RevitScene()
        Dim joint = AddUnionFitting(s, 0, "GBT_PEHD_TE", 4, 3)
        Dim pehd = s.Doc.Elements.OfType(Of FamilyInstance)().Single()
        pehd.AddParameter(New Autodesk.Revit.DB.Parameter("X1_UnionWith", 0))
        Dim other = s.AddFitting(XYZ.Zero, XYZ.Zero, -XYZ.BasisX)
        RevitScene.Ends(pehd)(0).ConnectTo(RevitScene.Ends(other)(0))
        ' Two parts nested at the joint: the union (XC_UNION 1), then one without XC_UNION.
        For Each xcUnion In {1, -1}
            Dim partType = s.Doc.AddElement(New FamilySymbol With {.Name = "part"})
            If xcUnion > 0 Then partType.AddParameter(New Autodesk.Revit.DB.Parameter("XC_UNION", xcUnion))
            pehd.SubComponentIds.Add(s.Doc.AddElement(New FamilyInstance With {.TypeId = partType.Id, .Location = New LocationPoint With {.Point = XYZ.Zero}}).Id)
        Next
        ' Joint 1 is joined to another fitting, so the Bride answered is not written there.
        Assert.Equal(Result.Succeeded, RunChangeTypeUnion(s, AddressOf PressOk))
        Assert.Equal(3, joint.AsInteger())
    End Sub

End Class
