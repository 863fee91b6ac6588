Imports Microsoft.Win32
Imports InitSetupNet
Imports Gravity.WIN.Common.RegistreUtils

Namespace InitReg
    Public Class InitSetupNetTests
        <Fact>
        Public Sub DateStringsAreFileTimes()
            Dim Output As String = Nothing
            ' SetDateTime turns a yyyyMMdd string into a FILETIME string and returns 1. For
            ' example, 20240315 reads back as 15 March 2024.
            Assert.Equal(1, CsFunctions.SetDateTime("20240315", Output))
            Assert.Equal(New Date(2024, 3, 15), Date.FromFileTime(CLng(Output)))
            ' A four-character string still returns 1, but it gives 1 January 2020, not the year
            ' passed in.
            Assert.Equal(1, CsFunctions.SetDateTime("2024", Output))
            Assert.Equal(New Date(2020, 1, 1), Date.FromFileTime(CLng(Output)))
            ' Month 13 fails: the result is 0 and Output is set to Nothing.
            Assert.Equal(0, CsFunctions.SetDateTime("20241315", Output))
            Assert.Null(Output)
            ' GetTimeString writes the current time as a FILETIME string, checked to fall within
            ' the last minute.
            CsFunctions.GetTimeString(Output)
            Assert.InRange(Date.FromFileTime(CLng(Output)), Now.AddMinutes(-1), Now)
        End Sub

        <Fact>
        Public Sub InstalledProgramDateComesFromItsUninstallEntry()
            Const Key As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\InitSetupNetTest"
            Using Entry As RegistryKey = Registry.LocalMachine.CreateSubKey(Key)
                Entry.SetValue("DisplayName", "InitSetupNet Test 2099") : Entry.SetValue("InstallDate", "20240315") : Entry.SetValue("InstallLocation", "/opt/test")
            End Using
            Try
                Dim Output As String = Nothing
                ' The display name matches regardless of case. The date comes back as a short date
                ' string, not as a FILETIME.
                Assert.Equal(1, CsFunctions.GetInstalledAppDate("initsetupnet test 2099", False, Output))
                Assert.Equal(New Date(2024, 3, 15).ToShortDateString(), Output)
                ' GetInstalledRevit finds the entry by its full display name. GetInstalledAutocad,
                ' given a shorter name, does not find it.
                Assert.True(CsFunctions.GetInstalledRevit("InitSetupNet Test 2099"))
                Assert.False(CsFunctions.GetInstalledAutocad("InitSetupNet Test"))
                ' GetProgramInstalled returns the InstallLocation of the matching Uninstall entry.
                Assert.Equal(New String() {"/opt/test"}, CsRegistreAppInstalled.GetProgramInstalled("InitSetupNet Test 2099", False))
                ' A matching entry without InstallDate fails the lookup.
                Using Entry As RegistryKey = Registry.LocalMachine.OpenSubKey(Key, True)
                    Entry.DeleteValue("InstallDate")
                End Using
                Assert.Equal(0, CsFunctions.GetInstalledAppDate("InitSetupNet Test 2099", False, Output))
            Finally
                Registry.LocalMachine.DeleteSubKeyTree(Key, False)
            End Try
        End Sub
    End Class
End Namespace
