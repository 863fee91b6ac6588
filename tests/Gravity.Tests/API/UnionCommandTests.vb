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

    <Fact>
    Public Sub ChangeTypeUnionWritesTheRowTheDialogPreselectsWhenTheUserKeepsIt()
        Dim s As New RevitScene()
        Dim symbol = s.Doc.AddElement(New FamilySymbol With {.Name = "Té PEHD"})
        symbol.AddParameter(New Autodesk.Revit.DB.Parameter("Api_Type", "GBT_PEHD_TE"))
        symbol.AddParameter(New Autodesk.Revit.DB.Parameter("UnionsMayBe", 4))
        Dim fitting = s.AddFitting(New XYZ(0, 0, 0), New XYZ(0, 0, 0), XYZ.BasisX)
        fitting.Symbol = symbol : fitting.TypeId = symbol.Id
        Dim joint = fitting.AddParameter(New Autodesk.Revit.DB.Parameter("X1_TypeUnion", 0))
        s.UiDoc.Selection.SetElementIds(New List(Of ElementId) From {fitting.Id})
        Using revitWindow As New System.Windows.Forms.Form(), timer As New System.Windows.Forms.Timer With {.Interval = 50}
            s.Data.Application.MainWindowHandle = revitWindow.Handle
            ' The dialog opens on its first row (Bride, what UnionsMayBe 4 allows); the user answers OK.
            AddHandler timer.Tick,
                Sub()
                    Dim form = System.Windows.Forms.Application.OpenForms.OfType(Of CFDlgChangeUnion)().FirstOrDefault()
                    If form Is Nothing OrElse Not form.Visible Then Return
                    timer.Stop()
                    DirectCast(form.Controls.Find("BtnOk", True).Single(), System.Windows.Forms.Button).PerformClick()
                End Sub
            timer.Start()
            Assert.Equal(Result.Succeeded, s.Run(New CmdChangeTypeUnion()))
        End Using
        Assert.Equal(CInt(Gravity.WIN.Common.Enumeration.CsFittingParameterEnum.TypesUnion.Bride), joint.AsInteger())
    End Sub

    <Fact>
    Public Sub ChangeTypeUnionWritesTheRowTheUserClicksAndLeavesOtherFittings()
        Dim s As New RevitScene()
        Dim pehd = s.Doc.AddElement(New FamilySymbol With {.Name = "Coude PEHD"})
        pehd.AddParameter(New Autodesk.Revit.DB.Parameter("Api_Type", "GBT_PEHD_Coude90"))
        pehd.AddParameter(New Autodesk.Revit.DB.Parameter("UnionsMayBe", 5))
        Dim steel = s.Doc.AddElement(New FamilySymbol With {.Name = "Coude acier"})
        steel.AddParameter(New Autodesk.Revit.DB.Parameter("Api_Type", "GBT_ACIER_Coude"))
        steel.AddParameter(New Autodesk.Revit.DB.Parameter("UnionsMayBe", 5))
        Dim joints As New List(Of Autodesk.Revit.DB.Parameter)
        For Each symbol In {pehd, steel}
            Dim fitting = s.AddFitting(New XYZ(joints.Count * 5, 0, 0), New XYZ(joints.Count * 5, 0, 0), XYZ.BasisX)
            fitting.Symbol = symbol : fitting.TypeId = symbol.Id
            joints.Add(fitting.AddParameter(New Autodesk.Revit.DB.Parameter("X1_TypeUnion", 3)))
        Next
        s.UiDoc.Selection.SetElementIds(s.Doc.Elements.OfType(Of FamilyInstance)().Select(Function(f) f.Id).ToList())
        Using revitWindow As New System.Windows.Forms.Form(), timer As New System.Windows.Forms.Timer With {.Interval = 50}
            s.Data.Application.MainWindowHandle = revitWindow.Handle
            Dim clicked As Boolean
            ' Rows Soudure | Bride: a click on Bride deselects the Windows Forms row Soudure, then selects Bride; OK on a later tick.
            AddHandler timer.Tick,
                Sub()
                    Dim form = System.Windows.Forms.Application.OpenForms.OfType(Of CFDlgChangeUnion)().FirstOrDefault()
                    If form Is Nothing OrElse Not form.Visible Then Return
                    If Not clicked Then
                        Dim rows = DirectCast(form.Controls.Find("ListView", True).Single(), System.Windows.Forms.ListView).Items
                        rows(0).Selected = False : rows(1).Selected = True
                        clicked = True
                        Return
                    End If
                    timer.Stop()
                    DirectCast(form.Controls.Find("BtnOk", True).Single(), System.Windows.Forms.Button).PerformClick()
                End Sub
            timer.Start()
            Assert.Equal(Result.Succeeded, s.Run(New CmdChangeTypeUnion()))
        End Using
        Assert.Equal(CInt(Gravity.WIN.Common.Enumeration.CsFittingParameterEnum.TypesUnion.Bride), joints(0).AsInteger())
        Assert.Equal(3, joints(1).AsInteger())
    End Sub

End Class
