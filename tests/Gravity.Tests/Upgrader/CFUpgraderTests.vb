Imports System.Windows.Forms
Imports Autodesk.Revit.UI
Imports Gravity.API.FileUpgrader
Imports Gravity.WIN.Common.RegistreUtils
Imports Infragistics.Win.UltraWinListView
Imports Microsoft.Win32

Namespace Upgrader
    ''' <summary>022 CFUpgrader (WinForms, Infragistics stand-in): its search lists the Revit files of the source folder it reads under HKCU &lt;version&gt;\FILEUPGRADER.</summary>
    Public Class CFUpgraderTests

        <Fact>
        Public Sub ListsTheChosenTypesOfTheSourceFolderThatAreNotUpgradedYet()
            Dim Version As String = "T" & Guid.NewGuid().ToString("N")
            Dim Work = Path.Combine(Path.GetTempPath(), "F" & Guid.NewGuid().ToString("N"))
            Dim Source = Path.Combine(Work, "In"), Target = Path.Combine(Work, "Out")
            For Each F In {"A.rfa", "B.rvt", "C.rfa", "D.rte", "E.txt", "F.rvt"}
                UpgradeServiceTests.MakeRevitFile(Path.Combine(Source, If(F < "D", "Sub", ""), F), "2019")
            Next
            ' Sub holds A, B and C. A.rfa is in the target already: without "override" it is left out.
            UpgradeServiceTests.MakeRevitFile(Path.Combine(Target, "Sub", "A.rfa"), "2024")
            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "FILEUPGRADER", "PathSourceFiles", Source)
            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "FILEUPGRADER", "PathCibleFiles", Target)
            CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, Version, "FILEUPGRADER", "OverrideFile", False)
            Dim App As New Autodesk.Revit.ApplicationServices.Application With {.VersionNumber = "2024"}
            Try
                Using Form As New CFUpgrader(New ExternalCommandData(New UIApplication(App)), Version, IntPtr.Zero)
                    Form.Show()
                    CType(Form.Controls.Find("BtnRechercheFiles", True)(0), Button).PerformClick()
                    Dim List = CType(Form.Controls.Find("ListViewLog", True)(0), UltraListView)
                    ' Grouped by type: rfa, then rvt (rte is off by default), each shown relative to the source.
                    Assert.Equal({"..\Sub\C.rfa", "..\F.rvt", "..\Sub\B.rvt"}.OrderBy(Function(s) s), List.Items.Cast(Of UltraListViewItem).Select(Function(i) CStr(i.Value).Replace("/", "\")).OrderBy(Function(s) s))
                    Assert.Equal(".rfa", Path.GetExtension(CStr(List.Items(0).Value)))
                    Assert.Equal("3 Fichiers seront mis à niveau...", CType(Form.Controls.Find("StatusStrip", True)(0), StatusStrip).Items("Status").Text)
                End Using
            Finally
                Registry.CurrentUser.DeleteSubKeyTree(CsRegistre.REG_KEY_GRAVITY_KEYNAME & Version, False)
                Directory.Delete(Work, True)
            End Try
        End Sub

    End Class
End Namespace
