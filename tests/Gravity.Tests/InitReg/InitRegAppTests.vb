Imports Microsoft.Win32
Imports Dravetix.Win.Controls
Imports Gravity.Win.InitRegApp.Registry

Namespace InitReg
    ''' <summary>
    ''' Writes machine and user keys for version 2099 and deletes both trees in Finally.
    ''' </summary>
    Public Class InitRegAppTests
        Private Const Version As String = "2099"

        <Fact>
        Public Sub InitParametersGivesTheUserTheMachineSettingsOfAVersion()
            ' The user key has the same path as the machine key, but under HKCU instead of HKLM.
            Dim MachineKey As String = "SOFTWARE\SELRILIN\GRAVITY\" & Version
            Dim UserKey As String = MachineKey
            ' A real temp folder, so the user's template path exists. The /gone data path set
            ' below does not exist.
            Dim Kept As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "InitRegKept")).FullName
            Using App As RegistryKey = Registry.LocalMachine.CreateSubKey(MachineKey & "\APPLICATION"), Routing As RegistryKey = Registry.LocalMachine.CreateSubKey(MachineKey & "\ROUTINGPREFERENCE")
                App.SetValue("AppName", "Gravity") : App.SetValue("AppVerName", "Gravity 2099") : App.SetValue("AppVersion", "2099.00.00")
                App.SetValue("CustomDataPath", "/machine/data") : App.SetValue("GravityTemplateBasePath", "/machine/gabarit")
                Routing.SetValue("RevitFamilyBasePath", "/machine/revit")
            End Using
            ' The user's template folder exists and is kept; the user's data folder is gone and is replaced.
            Using User As RegistryKey = Registry.CurrentUser.CreateSubKey(UserKey & "\APPLICATION")
                User.SetValue("GravityTemplateBasePath", Kept) : User.SetValue("CustomDataPath", "/gone")
            End Using
            Try
                ' EnumVersions must list 2099, read from the machine key written above.
                ' InitParameters then copies the APPLICATION and ROUTINGPREFERENCE values to the
                ' user.
                Dim Init As New CsInitRegistryVersion(InitOptions.Custom)
                Assert.Contains(Version, Init.EnumVersions())
                Assert.Equal(InitUserResult.RegPathsSuccess, Init.InitParameters(Version, False))
                Using User As RegistryKey = Registry.CurrentUser.OpenSubKey(UserKey & "\APPLICATION"), Routing As RegistryKey = Registry.CurrentUser.OpenSubKey(UserKey & "\ROUTINGPREFERENCE")
                    Assert.Equal("Gravity 2099", User.GetValue("AppVerName"))
                    ' The user's existing folder wins over /machine/gabarit. The missing /gone is
                    ' replaced by the machine's /machine/data.
                    Assert.Equal(Kept, User.GetValue("GravityTemplateBasePath"))
                    Assert.Equal("/machine/data", User.GetValue("CustomDataPath"))
                    Assert.Equal("/machine/revit", Routing.GetValue("RevitFamilyBasePath"))
                End Using
            Finally
                ' With False, DeleteSubKeyTree does not throw when a tree is already gone.
                Registry.LocalMachine.DeleteSubKeyTree(MachineKey, False)
                Registry.CurrentUser.DeleteSubKeyTree(UserKey, False)
            End Try
        End Sub

        <Fact>
        Public Sub FirstItemOfTheVersionListChecksEveryVersion()
            ' After Clear the list still holds a first item, so the two versions sit at indexes 1
            ' and 2. Checking item 0 then checks all three.
            Dim List As New CheckedListBoxSelectAll()
            List.Clear()
            List.Items.AddRange(New Object() {"2024", "2025"})
            List.SetItemChecked(0, True)
            Assert.Equal(3, List.CheckedItems.Count)
            ' Unchecking any version also unchecks item 0. Checking it again, with every version
            ' checked, checks item 0 again.
            List.SetItemChecked(2, False)
            Assert.False(List.GetItemChecked(0))
            List.SetItemChecked(2, True)
            Assert.True(List.GetItemChecked(0))
        End Sub
    End Class
End Namespace
