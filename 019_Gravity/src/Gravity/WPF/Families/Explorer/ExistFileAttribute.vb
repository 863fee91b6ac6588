' Validation attribute that passes only while no file of the given name exists. The value is taken
' as a file name without extension, joined to a fixed directory, and given the configured
' extension, and then its existence on disk is tested.
Imports System.ComponentModel.DataAnnotations

Namespace Gravity.WPF.Families.Explorer
    Public Class ExistFileAttribute
        Inherits System.ComponentModel.DataAnnotations.ValidationAttribute

        Private ReadOnly _DirectoryName As String
        Private ReadOnly _FileExtention As String
        Public Sub New(ByVal DirectoryName As String, ByVal FileExtention As String)
            _DirectoryName = DirectoryName
            ' The extension is made to start with a dot, so "png" and ".png" both become ".png". A
            ' doubled "..png" keeps its leading dot here and is collapsed to ".png" by the Replace
            ' below.
            If Not String.IsNullOrEmpty(FileExtention) AndAlso Not FileExtention.StartsWith(CChar(".")) Then FileExtention = "." + FileExtention
            _FileExtention = Replace(FileExtention, "..", ".", 1, -1, CompareMethod.Text).Trim
        End Sub

        Public Overrides ReadOnly Property RequiresValidationContext As Boolean
            Get
                Return True
            End Get
        End Property

        Protected Overrides Function IsValid(value As Object, validationContext As System.ComponentModel.DataAnnotations.ValidationContext) As System.ComponentModel.DataAnnotations.ValidationResult
            Dim DirectoryName As String = _DirectoryName
            Dim FileName As String = If(value IsNot Nothing, value.ToString(), String.Empty)
            ' The extension is appended after Combine, e.g. directory C:\F, value a and extension
            ' .png give C:\F\a.png.
            Dim Path As String = IO.Path.Combine(DirectoryName, FileName) + _FileExtention
            If (IO.File.Exists(Path)) Then
                Return New ValidationResult(GetErrorMessage(validationContext))
            Else
                Return ValidationResult.Success
            End If
        End Function

        Private Function GetErrorMessage(validationContext As ValidationContext) As String
            If String.IsNullOrEmpty(ErrorMessage) Then
                ' Fallback text when no ErrorMessage was given on the attribute; the validation
                ' context is not used.
                Return "Pas de message"
            Else
                Return ErrorMessage
            End If
        End Function
    End Class


End Namespace
