Imports Microsoft.Win32
Imports Gravity.WIN.Common.RegistreUtils

Namespace Win.Common
    ''' <summary>CsRegistre under both hives the callers use (Mono keeps a file-based registry).</summary>
    Public Class CsRegistreTests

        ''' <summary>
        ''' Any root other than HKEY_LOCAL_MACHINE maps to CurrentUser, so the HKLM case only reads
        ''' LocalMachine if RegRootKey.HKLM has the same value.
        ''' </summary>
        Private Shared Function Hive(RootKey As RegRootKey) As RegistryKey
            Return If(RootKey = RegRootKey.HKEY_LOCAL_MACHINE, Registry.LocalMachine, Registry.CurrentUser)
        End Function

        <Theory>
        <InlineData(RegRootKey.HKCU)>
        <InlineData(RegRootKey.HKLM)>
        Public Sub WritesAndReadsBackUnderTheVersionRootOfEachHive(RootKey As RegRootKey)
            Dim Version As String = "T" & Guid.NewGuid().ToString("N")
            Dim VersionKey As String = CsRegistre.REG_KEY_GRAVITY_KEYNAME & Version
            ' The setup makes the HKLM version key; HKCU makes its own on the first call.
            If RootKey = RegRootKey.HKLM Then Hive(RootKey).CreateSubKey(VersionKey).Close()
            Try
                ' Each setter returns True when the write succeeds; "Win" is the section, created
                ' under the version key.
                Assert.True(CsRegistre.SetRegSZ(RootKey, Version, "Win", "Path", "C:\Data"))
                Assert.True(CsRegistre.SetRegDword(RootKey, Version, "Win", "Count", -5))
                Assert.True(CsRegistre.SetRegBool(RootKey, Version, "Win", "On", True))
                Assert.True(CsRegistre.SetRegDword(RootKey, Version, "Win", "Two", 2))

                ' A raw read through the Registry API confirms the layout:
                ' REG_KEY_GRAVITY_KEYNAME, the version, then the section.
                Using Key = Hive(RootKey).OpenSubKey(VersionKey & "\Win")
                    Assert.Equal("C:\Data", Key.GetValue("Path"))
                End Using
                Assert.Equal("C:\Data", CsRegistre.GetRegSZ(RootKey, Version, "Win", "Path"))
                ' A negative DWORD such as -5 round-trips; the default 0 is not used because the
                ' value exists.
                Assert.Equal(-5, CsRegistre.GetRegDword(RootKey, Version, "Win", "Count", 0))
                Assert.True(CsRegistre.GetRegBool(RootKey, Version, "Win", "On", False))
                ' Only a stored 1 reads as True.
                Assert.False(CsRegistre.GetRegBool(RootKey, Version, "Win", "Two", True))
                ' A missing value gives back the default, True here.
                Assert.True(CsRegistre.GetRegBool(RootKey, Version, "Win", "Missing", True))
                Assert.Equal("def", CsRegistre.GetRegSZ(RootKey, Version, "Win", "Missing", "def"))

                Assert.True(CsRegistre.SetRegSZ(RootKey, Version, "Win", "Empty", ""))
                ' A stored empty string is returned as it stands when the last argument is left
                ' out.
                Assert.Equal("", CsRegistre.GetRegSZ(RootKey, Version, "Win", "Empty", "def"))
                ' With the extra True argument, an empty stored value falls back to the default
                ' "def".
                Assert.Equal("def", CsRegistre.GetRegSZ(RootKey, Version, "Win", "Empty", "def", True))

                Assert.True(CsRegistre.ExistValue(RootKey, Version, "Win", "Path"))
                ' DeleteFullRegValue takes the full subkey path rather than a version and a
                ' section.
                Assert.True(CsRegistre.DeleteFullRegValue(RootKey, VersionKey & "\Win", "Path"))
                Assert.False(CsRegistre.ExistValue(RootKey, Version, "Win", "Path"))
            Finally
                ' False means cleanup does not throw if the key is already gone.
                Hive(RootKey).DeleteSubKeyTree(VersionKey, False)
            End Try
        End Sub

        <Fact>
        Public Sub GivesBackTheLicenceValueItReads()
            Dim Name As String = "T" & Guid.NewGuid().ToString("N")
            ' The licence key is created first so the value can be written into it.
            CsRegistre.CreateKeyLic()
            Try
                Assert.True(CsRegistre.SetValueInRegLicence(Name, "abc", RegistryValueKind.String))
                Assert.Equal("abc", CsRegistre.GetValueInRegLicence(Name, Nothing))
                Assert.Equal("abc", CsRegistre.GetValueStrInRegLicence(Name, "def"))
                ' A name that does not exist gives back the default, whether the default is a
                ' string "def" or the number 7 on the next line.
                Assert.Equal("def", CsRegistre.GetValueStrInRegLicence(Name & "x", "def"))
                Assert.Equal(7, CsRegistre.GetValueInRegLicence(Name & "x", 7))
            Finally
                ' The key is opened writable, and only the test's own value is deleted, leaving
                ' the licence key in place.
                Using Key = Registry.CurrentUser.OpenSubKey(CsRegistre.REG_FULLKEY_GRAVITY_LICENCE, True)
                    Key.DeleteValue(Name, False)
                End Using
            End Try
        End Sub

    End Class
End Namespace
