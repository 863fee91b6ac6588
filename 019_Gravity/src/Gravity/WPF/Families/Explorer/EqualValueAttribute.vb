Imports System.ComponentModel.DataAnnotations

Namespace Gravity.WPF.Families.Explorer
    ''' <summary>
    ''' Fails when the value's text equals the text of the property named by the constructor string,
    ''' read from the validated object. Null counts as an empty string.
    ''' </summary>
    Public Class EqualValueAttribute
        Inherits ValidationAttribute

        Private ReadOnly OtherPropertyName As String
        Public Sub New(ByVal OtherProperty As String)
            OtherPropertyName = OtherProperty
        End Sub

        Public Overrides ReadOnly Property RequiresValidationContext As Boolean
            Get
                Return True
            End Get
        End Property

        Protected Overrides Function IsValid(value As Object, validationContext As System.ComponentModel.DataAnnotations.ValidationContext) As System.ComponentModel.DataAnnotations.ValidationResult
            ' The comparison is with the other property's value. It is ordinal and case-sensitive; a
            ' missing property counts as an empty string.
            Dim otherPropertyValue As String = If(validationContext.ObjectInstance.GetType().GetProperty(OtherPropertyName)?.GetValue(validationContext.ObjectInstance, Nothing)?.ToString(), String.Empty)
            Dim propertyValue As String = If(value IsNot Nothing, value.ToString(), String.Empty)

            If String.Equals(otherPropertyValue, propertyValue) Then
                Return New ValidationResult(GetErrorMessage(validationContext))
            Else
                Return ValidationResult.Success
            End If
        End Function

        Private Function GetErrorMessage(validationContext As ValidationContext) As String
            If String.IsNullOrEmpty(ErrorMessage) Then
                If String.IsNullOrEmpty(ErrorMessageResourceName) Then
                    ' The built message is in English. It uses the member name, or the display
                    ' name when the member name is null.
                    Return String.Format("{0} can not be same as {1}.", If(validationContext.MemberName, validationContext.DisplayName), OtherPropertyName)
                Else
                    Return ErrorMessageString
                End If
            Else
                Return ErrorMessage
            End If
        End Function
    End Class
End Namespace
