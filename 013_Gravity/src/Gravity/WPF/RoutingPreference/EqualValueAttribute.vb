Imports System.ComponentModel.DataAnnotations

Imports Gravity.WPF.RoutingPreference.MVVM

Namespace Gravity.WPF.RoutingPreference
Public Class EqualValueAttribute : Inherits ValidationAttribute

  Private ReadOnly OtherPropertyName As String

  Public Sub New(ByVal OtherProperty As String)
    OtherPropertyName = OtherProperty
  End Sub

  Public Overrides ReadOnly Property RequiresValidationContext As Boolean
    Get
      Return True
    End Get
  End Property

  Protected Overrides Function IsValid(ByVal value As Object, ByVal validationContext As ValidationContext) As ValidationResult

    ' ObjectInstance must be a MVVM.ViewModel, or the cast throws.
    Dim vToValidate As MVVM.ViewModel = CType(validationContext.ObjectInstance, MVVM.ViewModel)


    'Get the value to compare
    Dim toCompare = If(vToValidate.GetType().GetProperty(OtherPropertyName)?.GetValue(vToValidate, Nothing)?.ToString(), String.Empty)
    Dim vTextToValidate = If(value?.ToString(), String.Empty)

    ' This fails when the text equals the other property's value exactly, which is an ordinal,
    ' case-sensitive match. Nothing compares as an empty string.
    If String.Equals(toCompare, vTextToValidate) Then Return New ValidationResult(GetErrorMessage(validationContext))

    Return ValidationResult.Success
  End Function

  ''' <summary>
  ''' Uses ErrorMessage first, then the resource message, then a default naming the constructor
  ''' argument.
  ''' </summary>
  Private Function GetErrorMessage(validationContext As ValidationContext) As String

    '<client -name> can not be same as <server-name>.
    If String.IsNullOrEmpty(MyBase.ErrorMessage) Then
      If String.IsNullOrEmpty(MyBase.ErrorMessageResourceName) Then
        Return String.Format("{0} can not be same as {1}.", If(validationContext.MemberName, validationContext.DisplayName), OtherPropertyName)
      End If

      Return MyBase.ErrorMessageString
    End If

    Return MyBase.ErrorMessage
  End Function
End Class
End Namespace
