Imports System.Windows.Forms
Imports Autodesk.Revit.UI
Imports Gravity.API.FileUpgrader
Imports Gravity.WIN.Common.RegistreUtils
Imports Infragistics.Win.UltraWinListView
Imports Microsoft.Win32

Namespace Upgrader
    ''' <summary>022 CFUpgrader (WinForms, Infragistics stand-in): its search lists the Revit files of the source folder it reads under HKCU &lt;version&gt;\FILEUPGRADER; it upgrades the files ticked.</summary>
    Public Class CFUpgraderTests

        ''' <summary>
        ''' Six files go into the source folder, with A.rfa also already in the target. Then one
        ''' search runs, and the list is checked: which files it holds, how they are grouped, the
        ''' status count, and the WinForms ListView view of the same rows.
        ''' </summary>
        <Fact>
        Public Sub ListsTheChosenTypesOfTheSourceFolderThatAreNotUpgradedYet()
            ' A fresh name for each run, so the registry subkey this test writes never meets
            ' another test's values; the Finally block deletes it.
            Dim Version As String = "T" & Guid.NewGuid().ToString("N")
            Dim Work = Path.Combine(Path.GetTempPath(), "F" & Guid.NewGuid().ToString("N"))
            Dim Source = Path.Combine(Work, "In"), Target = Path.Combine(Work, "Out")
            For Each F In {"A.rfa", "B.rvt", "C.rfa", "D.rte", "E.txt", "F.rvt"}
                ' The name is compared with "D" as a string: "A.rfa", "B.rvt" and "C.rfa" sort
                ' before it and go under Sub. "D.rte" has "D" as its prefix and is longer, so it
                ' sorts after and stays at the root with E and F.
                UpgradeServiceTests.MakeRevitFile(Path.Combine(Source, If(F < "D", "Sub", ""), F), "2019")
            Next
            ' Sub holds A, B and C. A.rfa is in the target already: without "override" it is left out.
            UpgradeServiceTests.MakeRevitFile(Path.Combine(Target, "Sub", "A.rfa"), "2024")
            ' The three FILEUPGRADER values are written before the form is built at the Using
            ' line, so the form finds them when it starts.
            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "FILEUPGRADER", "PathSourceFiles", Source)
            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "FILEUPGRADER", "PathCibleFiles", Target)
            ' With OverrideFile False, Sub\A.rfa is dropped from the list because a copy already
            ' exists in the target.
            CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, Version, "FILEUPGRADER", "OverrideFile", False)
            ' VersionNumber "2024" is the running year the upgrade aims at; the copy of A.rfa
            ' already in the target was made with that year.
            Dim App As New Autodesk.Revit.ApplicationServices.Application With {.VersionNumber = "2024"}
            Try
                Using Form As New CFUpgrader(New ExternalCommandData(New UIApplication(App)), Version, IntPtr.Zero)
                    ' The form is shown first because Button.PerformClick does nothing on a
                    ' control that cannot be selected, and a control on a form that was never
                    ' shown is not visible.
                    Form.Show()
                    ' Controls.Find with True searches nested containers by control Name; indexing
                    ' (0) throws if no control has that name.
                    CType(Form.Controls.Find("BtnRechercheFiles", True)(0), Button).PerformClick()
                    Dim List = CType(Form.Controls.Find("ListViewLog", True)(0), UltraListView)
                    ' Grouped by type: rfa, then rvt (rte is off by default), each shown relative to the source.
                    Assert.Equal({"..\Sub\C.rfa", "..\F.rvt", "..\Sub\B.rvt"}.OrderBy(Function(s) s), List.Items.Cast(Of UltraListViewItem).Select(Function(i) CStr(i.Value).Replace("/", "\")).OrderBy(Function(s) s))
                    ' The expected and actual lists were both sorted above, so that check ignores
                    ' order; this line pins only the first row to .rfa. Of the six files, A is
                    ' already upgraded, D.rte is off by default and E.txt is not a Revit type,
                    ' which leaves C, F and B.
                    Assert.Equal(".rfa", Path.GetExtension(CStr(List.Items(0).Value)))
                    ' The count is 3, matching the three rows, and the text uses the plural form.
                    Assert.Equal("3 Fichiers seront mis à niveau...", CType(Form.Controls.Find("StatusStrip", True)(0), StatusStrip).Items("Status").Text)
                    ' The user sees a row per file found, under the columns Nom and Status.
                    Dim Shown As ListView = List
                    ' The same control, read through the plain ListView API, shows two columns in
                    ' this order.
                    Assert.Equal({"Nom", "Status"}, Shown.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text))
                    ' Each row's Text equals the matching UltraListViewItem Value, in the same
                    ' order, so both views of the list agree row for row.
                    Assert.Equal(List.Items.Cast(Of UltraListViewItem).Select(Function(i) CStr(i.Value)), Shown.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                End Using
            Finally
                ' Passing False means a missing key does not throw, so cleanup never hides the
                ' test's own failure; the key path is the one CsRegistre builds from
                ' REG_KEY_GRAVITY_KEYNAME and the version.
                Registry.CurrentUser.DeleteSubKeyTree(CsRegistre.REG_KEY_GRAVITY_KEYNAME & Version, False)
                Directory.Delete(Work, True)
            End Try
        End Sub

        ''' <summary>
        ''' Only A.rfa is ticked before Upgrade, so the test shows that unticked rows are skipped
        ''' and that a header of three bytes does not stop the format from being read.
        ''' </summary>
        <Fact>
        Public Sub UpgradesTheTickedFileToTheRunningYearWhateverTheLengthOfItsHeader()
            Dim Version As String = "T" & Guid.NewGuid().ToString("N")
            Dim Work = Path.Combine(Path.GetTempPath(), "F" & Guid.NewGuid().ToString("N"))
            Dim Source = Path.Combine(Work, "In"), Target = Path.Combine(Work, "Out")
            ' BasicFileInfo's text follows a header of odd length; B.rvt is left unticked.
            UpgradeServiceTests.MakeRevitFile(Path.Combine(Source, "A.rfa"), "2019", 3)
            ' A header of 3 bytes puts the UTF-16 text at an odd offset, so a reader that assumes
            ' even alignment would misread the year.
            UpgradeServiceTests.MakeRevitFile(Path.Combine(Source, "B.rvt"), "2019", 3)
            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "FILEUPGRADER", "PathSourceFiles", Source)
            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "FILEUPGRADER", "PathCibleFiles", Target)
            Dim App As New Autodesk.Revit.ApplicationServices.Application With {.VersionNumber = "2024"}
            Try
                Using Form As New CFUpgrader(New ExternalCommandData(New UIApplication(App)), Version, IntPtr.Zero)
                    Form.Show()
                    CType(Form.Controls.Find("BtnRechercheFiles", True)(0), Button).PerformClick()
                    ' Checking this box turns on the list's checkboxes (asserted next), and after
                    ' that only ticked rows count.
                    CType(Form.Controls.Find("BtnSelectByCheck", True)(0), CheckBox).Checked = True
                    Dim Shown As ListView = CType(Form.Controls.Find("ListViewLog", True)(0), UltraListView)
                    Assert.True(Shown.CheckBoxes)
                    ' Single also proves that exactly one row ends with A.rfa.
                    Shown.Items.Cast(Of ListViewItem).Single(Function(i) i.Text.EndsWith("A.rfa")).Checked = True
                    ' The count follows the ticks, not the rows found, and with one file the text
                    ' switches to the singular form.
                    Assert.Equal("1 Fichier sera mis à niveau...", CType(Form.Controls.Find("StatusStrip", True)(0), StatusStrip).Items("Status").Text)
                    ' After this click the list holds exactly one row, the upgraded file's, since
                    ' the next assertion uses Single().
                    CType(Form.Controls.Find("BtnUpgradeFiles", True)(0), Button).PerformClick()
                    ' The row of the upgraded file tells its result in the Status column.
                    Assert.StartsWith(" > a été mis à niveau", Shown.Items.Cast(Of ListViewItem).Single().SubItems(1).Text)
                End Using
                ' This reads the file written to disk after the form is disposed, so it checks the
                ' output itself and not the status text.
                Assert.Equal("2024", New Gravity.Win.OleStorage.StructuredStorage.Storage(Path.Combine(Target, "A.rfa")).BasicInfo.Format)
                ' B.rvt was found by the search but never ticked, so no copy of it exists.
                Assert.False(File.Exists(Path.Combine(Target, "B.rvt")))
            Finally
                Registry.CurrentUser.DeleteSubKeyTree(CsRegistre.REG_KEY_GRAVITY_KEYNAME & Version, False)
                Directory.Delete(Work, True)
            End Try
        End Sub


        ''' <summary>
        ''' Upgrade must stay disabled both when the target combo is empty and when it names the
        ''' source folder, and a click on it must change nothing.
        ''' </summary>
        <Fact>
        Public Sub KeepsUpgradeOffWhileTheTargetFolderIsEmptyOrTheSourceFolder()
            Dim Version As String = "T" & Guid.NewGuid().ToString("N")
            Dim Work = Path.Combine(Path.GetTempPath(), "F" & Guid.NewGuid().ToString("N"))
            Dim Source = Path.Combine(Work, "In")
            UpgradeServiceTests.MakeRevitFile(Path.Combine(Source, "A.rfa"), "2019")
            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "FILEUPGRADER", "PathSourceFiles", Source)
            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "FILEUPGRADER", "PathCibleFiles", Path.Combine(Work, "Out"))
            Dim App As New Autodesk.Revit.ApplicationServices.Application With {.VersionNumber = "2024"}
            Try
                Using Form As New CFUpgrader(New ExternalCommandData(New UIApplication(App)), Version, IntPtr.Zero)
                    Form.Show()
                    CType(Form.Controls.Find("BtnRechercheFiles", True)(0), Button).PerformClick()
                    Dim Target = Form.Controls.Find("CbCiblePath", True)(0)
                    Dim Upgrade = CType(Form.Controls.Find("BtnUpgradeFiles", True)(0), Button)
                    ' The user empties the target, then gives the source folder, each time leaving the combo for the list.
                    For Each Typed In {"", Source}
                        ' Focusing the combo and then the list makes the combo lose focus, which
                        ' is when the form is expected to re-check the target; setting Text alone
                        ' skips that step.
                        Target.Focus()
                        Target.Text = Typed
                        Form.Controls.Find("ListViewLog", True)(0).Focus()
                        ' The typed value goes into the message so a failure shows which case
                        ' broke; the empty case prints as "target ".
                        Assert.False(Upgrade.Enabled, "target " & Typed)
                    Next
                    ' A disabled button ignores PerformClick, so if the button were wrongly
                    ' enabled here, this click would run an upgrade.
                    Upgrade.PerformClick()
                End Using
                ' With the target equal to the source, an upgrade would rewrite A.rfa in place;
                ' its format still reading 2019 shows nothing ran.
                Assert.Equal("2019", New Gravity.Win.OleStorage.StructuredStorage.Storage(Path.Combine(Source, "A.rfa")).BasicInfo.Format)
            Finally
                Registry.CurrentUser.DeleteSubKeyTree(CsRegistre.REG_KEY_GRAVITY_KEYNAME & Version, False)
                Directory.Delete(Work, True)
            End Try
        End Sub

        <Fact>
        Public Sub DropsTheFilesFoundWhenAnotherSourceFolderIsGiven()
            Dim Version As String = "T" & Guid.NewGuid().ToString("N")
            Dim Work = Path.Combine(Path.GetTempPath(), "F" & Guid.NewGuid().ToString("N"))
            ' Other is created on disk, so the new source is a real folder and only the stale list
            ' can be the reason Upgrade is disabled.
            Dim Source = Path.Combine(Work, "In"), Other = Directory.CreateDirectory(Path.Combine(Work, "Other")).FullName
            UpgradeServiceTests.MakeRevitFile(Path.Combine(Source, "A.rfa"), "2019")
            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "FILEUPGRADER", "PathSourceFiles", Source)
            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "FILEUPGRADER", "PathCibleFiles", Path.Combine(Work, "Out"))
            Dim App As New Autodesk.Revit.ApplicationServices.Application With {.VersionNumber = "2024"}
            Try
                Using Form As New CFUpgrader(New ExternalCommandData(New UIApplication(App)), Version, IntPtr.Zero)
                    Form.Show()
                    CType(Form.Controls.Find("BtnRechercheFiles", True)(0), Button).PerformClick()
                    ' The user types another source folder and goes to Upgrade without searching again.
                    Dim Combo = Form.Controls.Find("CbSourcePath", True)(0)
                    Dim Upgrade = CType(Form.Controls.Find("BtnUpgradeFiles", True)(0), Button)
                    Combo.Focus()
                    Combo.Text = Other
                    ' Moving focus to Upgrade takes it off the combo, which is when the new source
                    ' path is taken into account.
                    Upgrade.Focus()
                    ' The files in the list belong to the old source, so Upgrade is off until a
                    ' new search runs.
                    Assert.False(Upgrade.Enabled)
                    Upgrade.PerformClick()
                End Using
                ' After the ignored click, the source's A.rfa still reads 2019.
                Assert.Equal("2019", New Gravity.Win.OleStorage.StructuredStorage.Storage(Path.Combine(Source, "A.rfa")).BasicInfo.Format)
            Finally
                Registry.CurrentUser.DeleteSubKeyTree(CsRegistre.REG_KEY_GRAVITY_KEYNAME & Version, False)
                Directory.Delete(Work, True)
            End Try
        End Sub

        ''' <summary>
        ''' A run that is cancelled must leave no output and must not block the next search and
        ''' upgrade from completing.
        ''' </summary>
        <Fact>
        Public Sub UpgradesAgainAfterACancelledRun()
            Dim Version As String = "T" & Guid.NewGuid().ToString("N")
            Dim Work = Path.Combine(Path.GetTempPath(), "F" & Guid.NewGuid().ToString("N"))
            Dim Source = Path.Combine(Work, "In"), Target = Path.Combine(Work, "Out")
            UpgradeServiceTests.MakeRevitFile(Path.Combine(Source, "A.rfa"), "2019")
            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "FILEUPGRADER", "PathSourceFiles", Source)
            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "FILEUPGRADER", "PathCibleFiles", Target)
            Dim App As New Autodesk.Revit.ApplicationServices.Application With {.VersionNumber = "2024"}
            Try
                Using Form As New CFUpgrader(New ExternalCommandData(New UIApplication(App)), Version, IntPtr.Zero)
                    Form.Show()
                    Dim Search = CType(Form.Controls.Find("BtnRechercheFiles", True)(0), Button)
                    Dim Upgrade = CType(Form.Controls.Find("BtnUpgradeFiles", True)(0), Button)
                    Dim Status = CType(Form.Controls.Find("StatusStrip", True)(0), StatusStrip).Items("Status")
                    ' The user clicks Annuler as the first file comes up, then searches and upgrades again.
                    Dim Cancel As EventHandler = Sub() If Status.Text.StartsWith("Traitement") Then CType(Form.Controls.Find("BtnCancel", True)(0), Button).PerformClick()
                    ' The search runs before the handler is attached, so no status change made by
                    ' the search can trigger a cancel.
                    Search.PerformClick()
                    ' The handler runs inside the upgrade, on the first status text starting with
                    ' "Traitement", and clicks Annuler from there.
                    AddHandler Status.TextChanged, Cancel
                    Upgrade.PerformClick()
                    ' The handler is detached so the second run is not cancelled too.
                    RemoveHandler Status.TextChanged, Cancel
                    ' Cancelling at the first file stopped the run before A.rfa was written.
                    Assert.False(File.Exists(Path.Combine(Target, "A.rfa")))
                    ' Search is clicked again before the second upgrade, as a user would after a
                    ' cancel.
                    Search.PerformClick()
                    Upgrade.PerformClick()
                End Using
                ' The second run wrote A.rfa as 2024, so the cancel did not carry over.
                Assert.Equal("2024", New Gravity.Win.OleStorage.StructuredStorage.Storage(Path.Combine(Target, "A.rfa")).BasicInfo.Format)
            Finally
                Registry.CurrentUser.DeleteSubKeyTree(CsRegistre.REG_KEY_GRAVITY_KEYNAME & Version, False)
                Directory.Delete(Work, True)
            End Try
        End Sub


        ''' <summary>
        ''' The error count must be reset between runs: one bad file gives one error, and the next
        ''' clean run's status carries no error suffix.
        ''' </summary>
        <Fact>
        Public Sub ReportsNoErrorForACleanRunThatFollowsAFailedOne()
            Dim Version As String = "T" & Guid.NewGuid().ToString("N")
            Dim Work = Path.Combine(Path.GetTempPath(), "F" & Guid.NewGuid().ToString("N"))
            Dim Source = Directory.CreateDirectory(Path.Combine(Work, "In")).FullName
            ' A text file with a .rfa name is listed by the search but cannot be upgraded, which
            ' gives exactly one error.
            File.WriteAllText(Path.Combine(Source, "Bad.rfa"), "no Revit file")
            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "FILEUPGRADER", "PathSourceFiles", Source)
            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "FILEUPGRADER", "PathCibleFiles", Path.Combine(Work, "Out"))
            Dim App As New Autodesk.Revit.ApplicationServices.Application With {.VersionNumber = "2024"}
            ' The user answers No when asked to open the log.
            Dim Answer As New Timer With {.Interval = 200}
            ' Every 200 ms, this closes each open form other than CFUpgrader. A WinForms Timer
            ' ticks on the UI thread, and it can do so while a modal dialog runs its message loop,
            ' which is how the log question gets closed.
            AddHandler Answer.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(f) TypeOf f IsNot CFUpgrader).ToList().ForEach(Sub(f) f.Close())
            Try
                Using Form As New CFUpgrader(New ExternalCommandData(New UIApplication(App)), Version, IntPtr.Zero)
                    Form.Show()
                    ' Started only after the form is shown, so the timer never closes anything
                    ' during setup.
                    Answer.Start()
                    Dim Search = CType(Form.Controls.Find("BtnRechercheFiles", True)(0), Button)
                    Dim Upgrade = CType(Form.Controls.Find("BtnUpgradeFiles", True)(0), Button)
                    Dim Status = CType(Form.Controls.Find("StatusStrip", True)(0), StatusStrip).Items("Status")
                    Search.PerformClick()
                    Upgrade.PerformClick()
                    ' The error suffix ends with a trailing space, which the expected string must
                    ' match exactly.
                    Assert.Equal("Mise à niveau terminé... Avec 1 Erreur(s) ", Status.Text)
                    ' The bad file is replaced by a good one: the next run has no error.
                    File.Delete(Path.Combine(Source, "Bad.rfa"))
                    ' The bad file is gone and a valid one takes its place, so the next search
                    ' lists only A.rfa.
                    UpgradeServiceTests.MakeRevitFile(Path.Combine(Source, "A.rfa"), "2019")
                    Search.PerformClick()
                    Upgrade.PerformClick()
                    ' The status has no error part, so the count from the first run was not kept.
                    Assert.Equal("Mise à niveau terminé...", Status.Text)
                End Using
            Finally
                ' Disposing stops the timer, so it cannot close forms in later tests.
                Answer.Dispose()
                Registry.CurrentUser.DeleteSubKeyTree(CsRegistre.REG_KEY_GRAVITY_KEYNAME & Version, False)
                Directory.Delete(Work, True)
            End Try
        End Sub

    End Class
End Namespace
