Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports Gravity.WPF.Shared

Namespace Win.Common
    ''' <summary>036 ViewBase: the validation behind the view models of 013, 016 and 019.</summary>
    Public Class ViewBaseTests

        ''' <summary>
        ''' A small view model: Name is required, Count must be from 1 to 10, and Free has no rule.
        ''' </summary>
        Public Class Folders
            Inherits ViewBase(Of Folders)
            <Required(ErrorMessage:="Name?")> Public Property Name As String
            <Range(1, 10, ErrorMessage:="1 to 10")> Public Property Count As Integer
            Public Property Free As String
        End Class

        <Fact>
        Public Sub ReportsEachBrokenRuleByPropertyAndAltogether()
            ' Name is left unset and Count is 11, so both rules are broken at once.
            Dim Vm As New Folders With {.Count = 11}
            Dim Info As IDataErrorInfo = Vm
            Assert.Equal("Name?", Info("Name"))
            Assert.Equal("1 to 10", Info("Count"))
            ' A property without any rule gives an empty string.
            Assert.Equal("", Info("Free"))
            ' Error joins the messages with Environment.NewLine, Name's message before Count's.
            Assert.Equal("Name?" & Environment.NewLine & "1 to 10", Info.Error)
            Assert.Equal(2, Vm.ErrorCount)

            ' Setting valid values clears Error and ErrorCount with no other call needed.
            Vm.Name = "Data" : Vm.Count = 3
            Assert.Equal("", Info.Error)
            Assert.Equal(0, Vm.ErrorCount)
        End Sub

    End Class
End Namespace
