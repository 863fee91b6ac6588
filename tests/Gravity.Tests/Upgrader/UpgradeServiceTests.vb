Imports System.Reflection
Imports System.Text
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.UI
Imports Gravity.API.FilesUpgrader
Imports Gravity.API.FilesUpgrader.MVVM
Imports Gravity.Win.OleStorage.StructuredStorage

Namespace Upgrader
    ''' <summary>014/020 UpgradeService: each file opened, purged of obsolete Gravity schemas and saved under the running version (Revit stand-in).</summary>
    Public Class UpgradeServiceTests

        ''' <summary>A Revit-like compound file whose BasicFileInfo names the format year after a binary header of HeaderLength bytes.</summary>
        Friend Shared Function MakeRevitFile(FileName As String, Year As String, Optional HeaderLength As Integer = 0) As String
            ' Missing parent folders are created, so callers can pass nested paths such as
            ' In\Sub\B.rvt.
            Directory.CreateDirectory(Path.GetDirectoryName(FileName))
            Using root = OpenMcdf.RootStorage.Create(FileName)
                Using s = root.CreateStream("BasicFileInfo")
                    ' New Byte(HeaderLength - 1) {} makes HeaderLength zero bytes: with the
                    ' default 0 it is an empty array and nothing is written, and with 3 the text
                    ' that follows starts at offset 3.
                    s.Write(New Byte(HeaderLength - 1) {}, 0, HeaderLength)
                    ' Encoding.Unicode is UTF-16 little-endian, and GetBytes adds no byte-order
                    ' mark; the "Format: " line carries the year that Storage.BasicInfo.Format
                    ' reads back.
                    Dim text = Encoding.Unicode.GetBytes("Worksharing: Not enabled" & vbCrLf & "Format: " & Year & vbCrLf)
                    s.Write(text, 0, text.Length)
                End Using
            End Using
            Return FileName
        End Function

        ''' <summary>UpgradeService's own step for one file (the window's loop around it is WPF).</summary>
        Private Shared Function Upgrade(Service As UpgradeService, Source As String, Target As String, OverrideFile As Boolean, ByRef Erased As Integer, ByRef Msg As String) As UpgradeStatus
            ' The array follows ProceedUpgrade's parameters: source, target, False, override, then
            ' two ByRef slots at indexes 4 and 5, and a list.
            Dim Args As Object() = {Source, Target, False, OverrideFile, 0, "", New List(Of String)}
            ' NonPublic Or Instance is needed to reach the private method; if it were renamed,
            ' GetMethod would return Nothing and the call would throw.
            Dim Status = CType(GetType(UpgradeService).GetMethod("ProceedUpgrade", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Service, Args), UpgradeStatus)
            ' Reflection writes ByRef results back into the argument array, so Erased and Msg are
            ' read from there.
            Erased = CInt(Args(4)) : Msg = CStr(Args(5))
            Return Status
        End Function

        <Fact>
        Public Sub UpgradesEachFileToTheRunningVersionAndRefusesFilesInUseOrNotRevit()
            Dim Work = Path.Combine(Path.GetTempPath(), "U" & Guid.NewGuid().ToString("N"))
            Dim A = MakeRevitFile(Path.Combine(Work, "In", "A.rfa"), "2019")
            Dim B = MakeRevitFile(Path.Combine(Work, "In", "Sub", "B.rvt"), "2020")
            Dim TargetA = Path.Combine(Work, "Out", "A.rfa")
            Dim TargetB = Path.Combine(Work, "Out", "Sub", "B.rvt")
            ' Creating Out\Sub also creates Out, so both target folders exist before the first
            ' upgrade.
            Directory.CreateDirectory(Path.GetDirectoryName(TargetB))
            ' An obsolete Gravity schema (one of the three CsSchemaUtils purges) in the session.
            Dim Old As New SchemaBuilder(New Guid("2fc868b3-1e29-4fce-a0aa-1ecf618d1f63"))
            Old.SetSchemaName("OldGravity").SetVendorId("RGY_")
            Old.AddSimpleField("Data", GetType(String))
            ' Finish registers the schema in the session, so Schema.Lookup finds it until the
            ' upgrade erases it.
            Old.Finish()
            Dim App As New Autodesk.Revit.ApplicationServices.Application With {.VersionNumber = "2024"}
            Dim Service As New UpgradeService(New ExternalCommandData(New UIApplication(App)))
            Dim Erased As Integer, Msg As String = Nothing
            Try
                Assert.Equal(UpgradeStatus.Success, Upgrade(Service, A, TargetA, False, Erased, Msg))
                ' The first upgrade erases the one obsolete schema present in the session.
                Assert.Equal(1, Erased)
                Assert.Null(Schema.Lookup(New Guid("2fc868b3-1e29-4fce-a0aa-1ecf618d1f63")))
                ' B.rvt comes from 2020 and sits in a subfolder, and it still upgrades to the
                ' running year.
                Assert.Equal(UpgradeStatus.Success, Upgrade(Service, B, TargetB, False, Erased, Msg))
                ' The schema was already erased from the session by A's run, so B's run erases
                ' none; the count tracks the session, not the file.
                Assert.Equal(0, Erased)
                Assert.Equal("2024", New Storage(TargetA).BasicInfo.Format)
                Assert.Equal("2024", New Storage(TargetB).BasicInfo.Format)
                ' The source A.rfa keeps its format, because only the target copy is rewritten.
                Assert.Equal("2019", New Storage(A).BasicInfo.Format)

                ' An upgraded copy is replaced only with OverrideFile.
                Assert.Equal(UpgradeStatus.AppError, Upgrade(Service, A, TargetA, False, Erased, Msg))
                ' The same call with OverrideFile True replaces the existing copy that the call
                ' just before it refused.
                Assert.Equal(UpgradeStatus.Success, Upgrade(Service, A, TargetA, True, Erased, Msg))

                ' A file another program holds is refused, and so is a file that is no Revit file.
                Using InUse As New FileStream(B, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                    ' FileShare.None makes every other open of B fail while the stream is held, so
                    ' the service returns FileError with a message.
                    Assert.Equal(UpgradeStatus.FileError, Upgrade(Service, B, Path.Combine(Work, "Out", "B2.rvt"), True, Erased, Msg))
                    Assert.NotEmpty(Msg)
                End Using
                Dim Text = Path.Combine(Work, "In", "C.rte")
                File.WriteAllText(Text, "Format: 2019")
                ' The text contains "Format: 2019" but is not a compound file, so it is refused as
                ' CorruptModel.
                Assert.Equal(UpgradeStatus.CorruptModel, Upgrade(Service, Text, Path.Combine(Work, "Out", "C.rte"), True, Erased, Msg))
                ' The refused run for the locked file wrote no output.
                Assert.False(File.Exists(Path.Combine(Work, "Out", "B2.rvt")))
            Finally
                Directory.Delete(Work, True)
            End Try
        End Sub

    End Class
End Namespace
