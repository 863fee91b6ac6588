' Validation attribute that passes only when the value, taken as text, names an existing
' directory. A null value becomes an empty string, which never exists as a directory, so an empty
' entry fails too.
Imports System.ComponentModel.DataAnnotations

Namespace Gravity.WPF.Families.Explorer
	Public Class ExistPathAttribute
        Inherits ValidationAttribute

        Public Sub New()

        End Sub

        Public Overrides ReadOnly Property RequiresValidationContext As Boolean
            Get
                Return True
            End Get
        End Property

        Protected Overrides Function IsValid(value As Object, validationContext As System.ComponentModel.DataAnnotations.ValidationContext) As System.ComponentModel.DataAnnotations.ValidationResult
            Dim sDirectory As String = If(value IsNot Nothing, value.ToString(), String.Empty)
            If Not (IO.Directory.Exists(sDirectory)) Then
                Return New ValidationResult(GetErrorMessage(validationContext))
            Else
                Return ValidationResult.Success
            End If
        End Function

        Private Function GetErrorMessage(validationContext As ValidationContext) As String
            If String.IsNullOrEmpty(ErrorMessage) Then
                ' Fallback text when no ErrorMessage was set on the attribute; the validation
                ' context is not used.
                Return "Pas de message"
            Else
                Return ErrorMessage
            End If
        End Function

    End Class
End Namespace
