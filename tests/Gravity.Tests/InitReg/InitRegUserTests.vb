Imports Microsoft.Win32
Imports Gravity.Win.InitRegApp.Registry

Namespace InitReg
    ''' <summary>
    ''' Migrates licence values between two test-only HKCU trees, and both trees are deleted in
    ''' Finally.
    ''' </summary>
    Public Class InitRegUserTests
        ''' <summary>The licence step of InitRegUser /Install, with the arguments it passes.</summary>
        <Fact>
        Public Sub InstallMovesTheOldValuesButTheAvoidedOnes()
            Const OldKey As String = "SOFTWARE\GravityInitRegTest\Licence\2024"
            Const NewKey As String = "SOFTWARE\SELRILIN\Licence\GravityInitRegTest\2024"
            ' The old key holds two values and a Win subkey with a DWord value, so the migration
            ' must walk subkeys too.
            Using Old As RegistryKey = Registry.CurrentUser.CreateSubKey(OldKey), Sub1 As RegistryKey = Old.CreateSubKey("Win")
                Old.SetValue("EmailRequestCode", "a@b.c") : Old.SetValue("Name", "Licence") : Sub1.SetValue("Count", 3, RegistryValueKind.DWord)
            End Using
            Try
                Dim Deleted, Converted As Integer
                ' EmailRequestCode is on the avoided list and counts as the one deleted value.
                ' Name and Count are the two converted values.
                Assert.True(CsRegistreApp.MigrateGravityToSelrilin("2024", OldKey, NewKey, New String() {"EmailRequestCode"}, Deleted, Converted, False))
                Assert.Equal(1, Deleted) : Assert.Equal(2, Converted)
                Using NewK As RegistryKey = Registry.CurrentUser.OpenSubKey(NewKey), Sub1 As RegistryKey = NewK.OpenSubKey("Win")
                    Assert.Equal("Licence", NewK.GetValue("Name"))
                    Assert.Null(NewK.GetValue("EmailRequestCode"))
                    ' The value kind survives the move: Count is still a DWord in the new key.
                    Assert.Equal(RegistryValueKind.DWord, Sub1.GetValueKind("Count"))
                End Using
                ' DeleteOldRegistry removes the Licence branch under the old root, so the old key
                ' no longer opens.
                Assert.True(CsRegistreApp.DeleteOldRegistry("SOFTWARE\GravityInitRegTest", "Licence"))
                Assert.Null(Registry.CurrentUser.OpenSubKey(OldKey))
                ' Once the old key is gone, a second migration returns False.
                Assert.False(CsRegistreApp.MigrateGravityToSelrilin("2024", OldKey, NewKey, New String() {}, Deleted, Converted, False))
            Finally
                Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\GravityInitRegTest", False)
                Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\SELRILIN\Licence\GravityInitRegTest", False)
            End Try
        End Sub
    End Class
End Namespace
