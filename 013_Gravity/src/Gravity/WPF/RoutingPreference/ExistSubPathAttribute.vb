' Validates that a sub-path names an existing directory. A value prefixed with "..\" is resolved
' against a root read from late-bound members of the instance being validated. The constructor
' argument picks which member supplies that root, and RootPath keeps the last root for the error
' message.
Option Compare Text

Imports System.ComponentModel.DataAnnotations
Imports System.IO

Imports Gravity.WPF.RoutingPreference.MVVM

Namespace Gravity.WPF.RoutingPreference
Public Class ExistSubPathAttribute : Inherits ValidationAttribute


  Public Sub New(ByVal SourceProperty As String)
    _SourceProperty = SourceProperty
  End Sub

  Public Property RootPath As String

  Public Overrides ReadOnly Property RequiresValidationContext As Boolean
    Get
      Return True
    End Get
  End Property

  Protected Overrides Function IsValid(ByVal value As Object, ByVal validationContext As ValidationContext) As ValidationResult

    Dim vToValidate As Object = validationContext.ObjectInstance

    ' Option Compare Text makes these case matches ignore letter case. The member reads below are
    ' late-bound on Object, so the instance must expose them at run time.
    Select Case _SourceProperty
      Case "DirLocalLibraryGravity"
        RootPath = vToValidate.SupportLocal
      Case "DirNetWorkLibraryGravity"
        RootPath = vToValidate.SupportReseau
      Case Else
        ' LocalPath is treated as a Boolean that chooses between the local and network roots.
        RootPath = If(vToValidate.LocalPath, vToValidate.SupportLocal, vToValidate.SupportReseau)
    End Select

    Dim vRealRootPath As String = If(RootPath, String.Empty)
    Dim vSubPath As String = If(value?.ToString(), String.Empty)
    Dim vRealFullPath As String = String.Empty

    ' Every "..\" is dropped rather than resolved. Any other value is checked as given, so a
    ' relative one resolves against the current directory.
    If vSubPath.StartsWith("..\") Then
      vRealFullPath = Path.Combine(vRealRootPath, vSubPath.Replace("..\", ""))
    Else
      vRealFullPath = vSubPath
    End If

    If Not Directory.Exists(vRealFullPath) Then
      Return New ValidationResult(GetErrorMessage(validationContext))
    End If

    Return ValidationResult.Success
  End Function

  Private Function GetErrorMessage(validationContext As ValidationContext) As String

    '<client -name> can not be same as <server-name>.
    If String.IsNullOrEmpty(MyBase.ErrorMessage) Then
      If String.IsNullOrEmpty(MyBase.ErrorMessageResourceName) Then
        Return String.Format("{0} can not be same as {1}.", If(validationContext.MemberName, validationContext.DisplayName), RootPath)
      End If

      Return MyBase.ErrorMessageString
    End If

    Return MyBase.ErrorMessage
  End Function

  Private ReadOnly _SourceProperty As String
End Class
End Namespace
