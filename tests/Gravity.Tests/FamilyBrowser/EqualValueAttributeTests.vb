Imports System.ComponentModel.DataAnnotations
Imports Gravity.WPF.Families.Explorer

Namespace FamilyBrowser
    ''' <summary>019's EqualValue rule, which compares a value with another property of the object validated.</summary>
    Public Class EqualValueAttributeTests

        ''' <summary>
        ''' Names gives the ValidationContext an object, so the rule can look up the Server property
        ''' by the name passed to its constructor.
        ''' </summary>
        Public Class Names
            Public Property Client As String
            Public Property Server As String
        End Class

        <Fact>
        Public Sub ValueEqualToTheOtherPropertyFails()
            Dim Vm As New Names With {.Client = "Gravity", .Server = "Gravity"}
            Dim Rule As New EqualValueAttribute("Server")
            ' MemberName is set to Client, so the failure message names both properties. Two equal
            ' values give a failed result.
            Dim Result = Rule.GetValidationResult(Vm.Client, New ValidationContext(Vm) With {.MemberName = "Client"})
            Assert.Equal("Client can not be same as Server.", Result?.ErrorMessage)
            ' A value that differs from Server gives back the shared ValidationResult.Success
            ' instance, checked here by reference.
            Assert.Same(ValidationResult.Success, Rule.GetValidationResult("Autre", New ValidationContext(Vm) With {.MemberName = "Client"}))
        End Sub
    End Class
End Namespace
