' Validates that a collection of strings has no repeated entries. Anything that is not an
' IEnumerable(Of String), or is empty, passes.
Imports System.ComponentModel.DataAnnotations


Namespace Gravity.WPF.RoutingPreference
Public Class DistinctValuesAttribute
    Inherits ValidationAttribute

    Public Sub New()
        ErrorMessage = String.Format("{0} contient une valeur en double", TypeId)
    End Sub

    Public Sub New(ByVal errorMessage As String)
        Me.ErrorMessage = errorMessage
    End Sub

    Public Overrides Function IsValid(ByVal value As Object) As Boolean
        Dim valueList = TryCast(value, IEnumerable(Of String))
        ' Compares the distinct count with the total count, so {"A","B","A"} gives 2 against 3 and
        ' fails. String equality here is ordinal and case-sensitive.
        If valueList IsNot Nothing AndAlso valueList.Any() Then Return valueList.Distinct().Count() = valueList.Count()

        Return True
    End Function

    Protected Overrides Function IsValid(ByVal value As Object, validationContext As ValidationContext) As ValidationResult
        If Not IsValid(value) Then
            ' The failure reports the attribute's TypeId text as the member name.
            Return New ValidationResult(ErrorMessage, New List(Of String)() From {
                TypeId.ToString()
            })
        End If

        Return ValidationResult.Success
    End Function
End Class

End Namespace
