Imports System.Windows.Forms
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Gravity.API
Imports Gravity.WIN.Common.RegistreUtils
Imports Microsoft.Win32

''' <summary>
''' The 034 commands that ask through a Windows Forms dialog (CmdRotateElement, CmdSettings,
''' CmdRollingPipe_Dialogue, CmdNappeTools_Dialogue), run as Revit runs them: the dialog opens over
''' Revit's window and the user answers it.
''' </summary>
Public Class RollingDialogsTests

    ''' <summary>Runs the command while the user answers the first dialog of type T that opens.</summary>
    Friend Shared Function RunAnswering(Of T As Form)(s As RevitScene, cmd As IExternalCommand, answer As Action(Of T)) As Result
        Using revitWindow As New Form(), timer As New Timer With {.Interval = 50}
            s.Data.Application.MainWindowHandle = revitWindow.Handle
            AddHandler timer.Tick,
                Sub()
                    Dim dlg = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                    If dlg Is Nothing OrElse Not dlg.Visible Then Return
                    timer.Stop()
                    answer(dlg)
                End Sub
            timer.Start()
            Return s.Run(cmd)
        End Using
    End Function

    Friend Shared Function Find(Of C As Control)(f As Form, name As String) As C
        Return DirectCast(f.Controls.Find(name, True).Single(), C)
    End Function

    <Fact>
    Public Sub RotateElementTurnsAPipeAccessory90DegreesAboutZ()
        Dim s As New RevitScene()
        s.Doc.Application.VersionNumber = "T" & Guid.NewGuid().ToString("N")
        Dim at As New XYZ(2, 1, 0)
        Dim valve = s.Doc.AddElement(New FamilyInstance With {.Category = Category.GetCategory(s.Doc, BuiltInCategory.OST_PipeAccessory),
                                                             .Location = New LocationPoint With {.Point = at}, .Transform = Transform.CreateTranslation(at)})
        s.Pick(valve, at)
        Try
            Dim r = RunAnswering(Of CFRotateElementOnBasis)(s, New CmdRotateElement(),
                Sub(dlg)
                    Find(Of Infragistics.Win.UltraWinEditors.UltraCheckEditor)(dlg, "CkBasisZ").Checked = True
                    Find(Of Infragistics.Win.UltraWinEditors.UltraNumericEditor)(dlg, "ChpAngleBasisZ").Value = 90
                    DirectCast(dlg.AcceptButton, IButtonControl).PerformClick()
                End Sub)
            Assert.Equal(Result.Succeeded, r)
            ' Turned about its own vertical axis: it stays in place, its X axis now points along Y.
            Assert.True(CType(valve.Location, LocationPoint).Point.IsAlmostEqualTo(at))
            Assert.True(valve.GetTransform().BasisX.IsAlmostEqualTo(XYZ.BasisY))
        Finally
            Registry.CurrentUser.DeleteSubKeyTree(CsRegistre.REG_KEY_GRAVITY_KEYNAME & s.Doc.Application.VersionNumber, False)
        End Try
    End Sub

    <Fact>
    Public Sub RotateElementDialogueOpensWithEveryStoredAxisChecked()
        Dim version = "T" & Guid.NewGuid().ToString("N")
        ' Last time the user turned about X and Y.
        CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, version, "ROTATE_ELEMENT", "Check_BasisX", True)
        CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, version, "ROTATE_ELEMENT", "Check_BasisY", True)
        Try
            Using dlg As New CFRotateElementOnBasis(version)
                dlg.Show()
                Application.DoEvents()
                Assert.True(Find(Of Infragistics.Win.UltraWinEditors.UltraCheckEditor)(dlg, "CkBasisX").Checked)
                Assert.True(Find(Of Infragistics.Win.UltraWinEditors.UltraCheckEditor)(dlg, "CkBasisY").Checked)
                Assert.False(Find(Of Infragistics.Win.UltraWinEditors.UltraCheckEditor)(dlg, "CkBasisZ").Checked)
            End Using
        Finally
            Registry.CurrentUser.DeleteSubKeyTree(CsRegistre.REG_KEY_GRAVITY_KEYNAME & version, False)
        End Try
    End Sub

    ''' <summary>
    ''' CFSettings as CmdSettings shows it. CmdSettings itself can't be compiled by Mono: it sets
    ''' GravityApplication.ShowPreviewImage, and GravityApplication holds WPF-typed fields.
    ''' </summary>
    <Fact>
    Public Sub SettingsSavesTheChangedPreviewOptionWhichTheNextOpeningReadsBack()
        Dim version = "T" & Guid.NewGuid().ToString("N")
        ' The families folder the installer records (else the dialog asks for one).
        CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, version, "FAMILIES", "GravityFamilyBasePath", Path.GetTempPath())
        Try
            ' No preview value stored: it is on by default; the user turns it off and confirms.
            Using dlg As New CFSettings With {.AddinVersion = version}
                dlg.Show()
                Application.DoEvents()
                Assert.True(dlg.ShowPreviewImage)
                dlg.ShowPreviewImage = False
                DirectCast(dlg.AcceptButton, IButtonControl).PerformClick()
            End Using
            Using again As New CFSettings With {.AddinVersion = version}
                again.Show()
                Application.DoEvents()
                Assert.False(again.ShowPreviewImage)
            End Using
        Finally
            Registry.CurrentUser.DeleteSubKeyTree(CsRegistre.REG_KEY_GRAVITY_KEYNAME & version, False)
        End Try
    End Sub

    ''' <summary>The second pipe beside the first, or above it on the level above, where the rolling rises.</summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub RollingOffsetDialogueCentresTheRollingBetweenTheFarEndsOfThePipes(upward As Boolean)
        Dim s As New RevitScene()
        s.Doc.Application.VersionNumber = "T" & Guid.NewGuid().ToString("N")
        Dim d As Double = Math.Sqrt(0.5)
        Dim side = If(upward, XYZ.BasisZ, XYZ.BasisY)
        RollingAndNappeTests.AddFittingType(s, "Coude", RoutingPreferenceRuleGroupType.Elbows, Math.PI / 4,
                                            New XYZ(-0.2, 0, 0), -XYZ.BasisX, New XYZ(0.2 * d, 0.2 * d, 0), New XYZ(d, d, 0))
        Dim a = s.AddPipe(XYZ.Zero, New XYZ(5, 0, 0))
        Dim b = s.AddPipe(New XYZ(8, 0, 0) + 3 * side, New XYZ(15, 0, 0) + 3 * side)
        If upward Then RollingAndNappeTests.PutOnLevel(s, b, 3)
        s.Pick(a, New XYZ(4, 0, 0))
        s.Pick(b, New XYZ(9, 0, 0) + 3 * side)
        Try
            ' The user keeps the elbow and 45° and chooses the rolling centred between the pipes' far ends.
            Assert.Equal(Result.Succeeded, RunAnswering(Of CFRollingOffset_Dialogue)(s, New CmdRollingPipe_Dialogue(),
                Sub(dlg)
                    Find(Of RadioButton)(dlg, "Rb_Standard").Checked = True
                    DirectCast(dlg.AcceptButton, IButtonControl).PerformClick()
                End Sub))
        Finally
            Registry.CurrentUser.DeleteSubKeyTree(CsRegistre.REG_KEY_GRAVITY_KEYNAME & s.Doc.Application.VersionNumber, False)
        End Try
        ' From (0,0,0) to 15 ft along and 3 ft across: the 45° run (3 ft along) is centred, 6 ft from each far end.
        Dim elbows = s.Doc.Elements.OfType(Of FamilyInstance)().ToList()
        Assert.Equal(2, elbows.Count)
        Assert.True(CType(elbows(0).Location, LocationPoint).Point.IsAlmostEqualTo(New XYZ(6, 0, 0)))
        Assert.True(CType(elbows(1).Location, LocationPoint).Point.IsAlmostEqualTo(New XYZ(9, 0, 0) + 3 * side))
        Assert.True(CType(a.Location, LocationCurve).Curve.GetEndPoint(1).IsAlmostEqualTo(New XYZ(5.8, 0, 0)))
        Assert.True(CType(b.Location, LocationCurve).Curve.GetEndPoint(1).IsAlmostEqualTo(New XYZ(9.2, 0, 0) + 3 * side))
        Dim middle = CType(s.Doc.Elements.OfType(Of Pipe)().Single(Function(p) p.Id <> a.Id AndAlso p.Id <> b.Id).Location, LocationCurve).Curve
        Assert.True(middle.GetEndPoint(0).IsAlmostEqualTo(New XYZ(6 + 0.2 * d, 0, 0) + 0.2 * d * side))
        Assert.True(middle.GetEndPoint(1).IsAlmostEqualTo(New XYZ(9 - 0.2 * d, 0, 0) + (3 - 0.2 * d) * side))
        RevitScene.AssertFreeEndAt(a, XYZ.Zero)
        RevitScene.AssertFreeEndAt(b, New XYZ(15, 0, 0) + 3 * side)
        s.AssertJoined()
    End Sub

    ''' <summary>The second pipe on the first pipe's level, or drawn on the level above.</summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub NappeDialogueTakesTheFirstPipeUpToTheSecondWithTheElbowChosen(upperLevel As Boolean)
        Dim s As New RevitScene()
        s.Doc.Application.VersionNumber = "T" & Guid.NewGuid().ToString("N")
        RollingAndNappeTests.AddNappeFittings(s)
        Dim a = s.AddPipe(XYZ.Zero, New XYZ(10, 0, 0))
        Dim b = s.AddPipe(New XYZ(5, 1, 2), New XYZ(5, 6, 2))
        If upperLevel Then RollingAndNappeTests.PutOnLevel(s, b, 2)
        s.Pick(a, New XYZ(2, 0, 0))
        s.Pick(b, New XYZ(5, 3, 2))
        Try
            ' The user offsets perpendicularly onto the higher pipe, with the listed elbow at 90°.
            Assert.Equal(Result.Succeeded, RunAnswering(Of CFNappeTool_Dialogue)(s, New CmdNappeTools_Dialogue(),
                Sub(dlg)
                    Find(Of RadioButton)(dlg, "Rb_Standard").Checked = True
                    Find(Of Infragistics.Win.UltraWinEditors.UltraOptionSet)(dlg, "OptAngleElbow").CheckedIndex = 4
                    DirectCast(dlg.AcceptButton, IButtonControl).PerformClick()
                End Sub))
        Finally
            Registry.CurrentUser.DeleteSubKeyTree(CsRegistre.REG_KEY_GRAVITY_KEYNAME & s.Doc.Application.VersionNumber, False)
        End Try
        RollingAndNappeTests.AssertNappe(s, a, b, XYZ.BasisZ, XYZ.BasisY)
    End Sub

End Class
