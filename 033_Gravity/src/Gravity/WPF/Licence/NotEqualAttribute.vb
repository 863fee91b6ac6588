' Validation attribute that fails when the decorated property's value matches another property of
' the same object, comparing both values as text and reading the other value by reflection.
Imports System.ComponentModel.DataAnnotations

Namespace Gravity.WPF.Licence
Public Class NotEqualAttribute
    Inherits ValidationAttribute

    Private Property OtherPropertyName As String

    Public Sub New(otherProperty As String)
        OtherPropertyName = otherProperty
    End Sub

    Public Overrides ReadOnly Property RequiresValidationContext As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides Function IsValid(value As Object, validationContext As ValidationContext) As ValidationResult
        ' The constructor's name must match a public property on the validated type.
        Dim otherPropertyValue = validationContext.ObjectType.GetProperty(OtherPropertyName).GetValue(validationContext.ObjectInstance)
        ' Nothing on either side passes; otherwise 5 and "5" count as equal.
        If value IsNot Nothing AndAlso otherPropertyValue IsNot Nothing AndAlso value.ToString().Equals(otherPropertyValue.ToString()) Then
            Return New ValidationResult($"{validationContext.MemberName} should not be equal to {OtherPropertyName}.")
        Else
            Return ValidationResult.Success
        End If
    End Function
End Class
End Namespace
