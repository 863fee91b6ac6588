' A validation attribute that fails a member when its value, as text, equals the string given to
' its constructor. It returns a message naming that member and that string.
Imports System.ComponentModel.DataAnnotations

Public Class CustomNotEqualAttribute
    Inherits ValidationAttribute

    Private ReadOnly OtherPropertyName As String

    Public Sub New(otherProperty As String)
        OtherPropertyName = otherProperty
    End Sub

    ''' <summary>
    ''' Returning True makes validation go through the context-taking IsValid overload, which needs
    ''' the object instance and member name.
    ''' </summary>
    Public Overrides ReadOnly Property RequiresValidationContext As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides Function IsValid(value As Object, validationContext As ValidationContext) As ValidationResult
        ' The validated object must be a ViewModel, because DirectCast throws for any other
        ' instance.
        Dim container As Gravity.WPF.Licence.MVVM.ViewModel = DirectCast(validationContext.ObjectInstance, Gravity.WPF.Licence.MVVM.ViewModel)
        Dim propertyTestedValue As String = OtherPropertyName
        ' A null value is compared as an empty string.
        Dim secondPropertyValue As String = If(value IsNot Nothing, value.ToString(), String.Empty)

        ' String.Equals here is ordinal and case-sensitive, so "abc" and "ABC" do not match.
        If String.Equals(propertyTestedValue, secondPropertyValue) Then
            Return New ValidationResult(GetErrorMessage(validationContext))
        End If

        Return ValidationResult.Success
    End Function

    Private Function GetErrorMessage(validationContext As ValidationContext) As String
        ' An explicit ErrorMessage wins, then the resource-based message, then a default built
        ' from the member name (or display name when that is Nothing).
        If String.IsNullOrEmpty(ErrorMessage) Then
            If String.IsNullOrEmpty(ErrorMessageResourceName) Then
                Return String.Format("{0} can not be same as {1}.", If(validationContext.MemberName, validationContext.DisplayName), OtherPropertyName)
            Else
                Return ErrorMessageString
            End If
        Else
            Return ErrorMessage
        End If
    End Function
End Class
