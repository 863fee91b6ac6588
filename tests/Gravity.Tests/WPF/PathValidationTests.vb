Imports System.ComponentModel.DataAnnotations
Imports Gravity.WPF.RoutingPreference

Namespace WpfParts
    ''' <summary>013's path rules on the preference view models (013 and 016 share them).</summary>
    Public Class PathValidationTests

        ''' <summary>The three members the rules read from the view model being validated.</summary>
        Public Class Supports
            Public Property SupportLocal As String
            Public Property SupportReseau As String
            Public Property LocalPath As Boolean
        End Class

        Private Shared Function Check(Rule As ValidationAttribute, Value As Object, Vm As Object) As String
            Dim Result = Rule.GetValidationResult(Value, New ValidationContext(Vm) With {.MemberName = "Dir"})
            Return If(Result Is ValidationResult.Success, "ok", Result.ErrorMessage)
        End Function

        <Fact>
        Public Sub SubPathIsExpandedUnderTheRootItsSourceNames()
            Dim Local As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
            Dim Network As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
            Directory.CreateDirectory(Path.Combine(Local, "RoutingPreference"))
            Dim Vm As New Supports With {.SupportLocal = Local, .SupportReseau = Network, .LocalPath = False}
            Try
                ' The local library always looks under the local support.
                Assert.Equal("ok", Check(New ExistSubPathAttribute("DirLocalLibraryGravity"), "..\RoutingPreference", Vm))
                ' The network library, and any other folder while LocalPath is False, look under the network one.
                Assert.Equal("x", Check(New ExistSubPathAttribute("DirNetWorkLibraryGravity") With {.ErrorMessage = "x"}, "..\RoutingPreference", Vm))
                Assert.Equal("Dir can not be same as " & Network & ".", Check(New ExistSubPathAttribute("DirRoutingPreference"), "..\RoutingPreference", Vm))
                Vm.LocalPath = True
                Assert.Equal("ok", Check(New ExistSubPathAttribute("DirRoutingPreference"), "..\RoutingPreference", Vm))
                ' A path without "..\" is taken as it stands.
                Assert.Equal("ok", Check(New ExistSubPathAttribute("DirRoutingPreference"), Network, Vm))
            Finally
                Directory.Delete(Local, True)
                Directory.Delete(Network, True)
            End Try
        End Sub

        <Fact>
        Public Sub ExistPathRefusesAMissingFolderWithItsMessage()
            Dim Vm As New Supports
            Assert.Equal("ok", Check(New ExistPathAttribute(), Path.GetTempPath(), Vm))
            Assert.Equal("Pas de message", Check(New ExistPathAttribute(), Nothing, Vm))
            Assert.Equal("absent", Check(New ExistPathAttribute() With {.ErrorMessage = "absent"}, Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N")), Vm))
        End Sub
    End Class
End Namespace
