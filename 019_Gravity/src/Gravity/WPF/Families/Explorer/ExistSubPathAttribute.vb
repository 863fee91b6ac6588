' Validation attribute for a sub-folder that must exist under a root folder held by another
' property of the validated object. The root property's name is passed to the constructor and read
' through reflection at validation time. The value is combined with that root, and the result must
' be an existing directory.
Option Compare Text

Imports System.Reflection
Imports System.ComponentModel.DataAnnotations

Namespace Gravity.WPF.Families.Explorer
	Public Class ExistSubPathAttribute
        Inherits ValidationAttribute

        Private ReadOnly _SourceProperty As String
        Public Sub New(ByVal RootPathProperty As String)
            _SourceProperty = RootPathProperty
        End Sub

        Private _RootFolder As String
        ''' <summary>
        ''' Only read by GetErrorMessage to build the default message; validation itself never uses
        ''' it.
        ''' </summary>
        Public Property RootFolder As String
            Get
                Return _RootFolder
            End Get
            Set(ByVal value As String)
                _RootFolder = value
            End Set
        End Property

        Public Overrides ReadOnly Property RequiresValidationContext As Boolean
            Get
                Return True
            End Get
        End Property

        Protected Overrides Function IsValid(value As Object, validationContext As System.ComponentModel.DataAnnotations.ValidationContext) As System.ComponentModel.DataAnnotations.ValidationResult

            Dim comparableValue As IComparable = CType(value, IComparable)
            Dim objectInstance As Object = validationContext.ObjectInstance
            Dim objectType As Type = validationContext.ObjectType

            Dim propertyInfo As PropertyInfo = objectType.GetProperty(_SourceProperty)
            ' A misspelt or renamed root property is a configuration error, so it throws instead
            ' of returning a validation failure.
            If propertyInfo Is Nothing Then
                Throw New ArgumentException("Le dossier racine n'est pas valide")
            End If

            Dim RootPath As Object = propertyInfo.GetValue(validationContext.ObjectInstance)
            Dim SubPath As String = If(value IsNot Nothing, value.ToString(), String.Empty)

            ' A null root fails even when the sub-folder is empty.
            If RootPath Is Nothing Then
                'Si root path n'est pas valide le sous-dossier est aussi non valide.
                Return New ValidationResult(GetErrorMessage(validationContext))
            Else
                Dim Path As String = String.Empty
                ' An empty sub-folder means the root itself, so only the root has to exist.
                If SubPath = String.Empty Then
                    ' C'est la racine
                    Path = RootPath.ToString()
                Else
                    ' E.g. root C:\Data and sub-folder Fam give C:\Data\Fam; an absolute
                    ' sub-folder replaces the root inside Combine.
                    Path = IO.Path.Combine(RootPath.ToString, SubPath)
                End If
                If IO.Directory.Exists(Path) Then
                    Return ValidationResult.Success
                Else
                    Return New ValidationResult(GetErrorMessage(validationContext))
                End If
            End If
        End Function

        ''' <summary>
        ''' Message priority is an explicit ErrorMessage first, then a resource message through
        ''' ErrorMessageString, then a default text naming the member and RootFolder.
        ''' </summary>
        Private Function GetErrorMessage(validationContext As ValidationContext) As String
            If String.IsNullOrEmpty(ErrorMessage) Then
                If String.IsNullOrEmpty(ErrorMessageResourceName) Then
                    Return $"{If(validationContext.MemberName, validationContext.DisplayName)} ne peut être identique à {RootFolder}."
                Else
                    Return ErrorMessageString
                End If
            Else
                Return ErrorMessage
            End If
        End Function

    End Class

End Namespace
