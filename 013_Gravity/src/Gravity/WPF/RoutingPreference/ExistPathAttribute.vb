Imports System
Imports System.IO
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel
Imports Gravity.WPF.RoutingPreference.MVVM

Namespace Gravity.WPF.RoutingPreference

    ''' <summary>
    ''' ValidationAttribute (classe) ajoutée dans le cas d'un Formulaire de saisie ou de plusieurs champs
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ExistPathAttribute : Inherits ValidationAttribute
        '    Redéfinition de la méthode virtuelle IsValid()
        ' le Test bExist = Directory.Exists(sPath) si  False retourne le message Return new ValidationResult(GetErrorMessage(validationContext))


        Public Overrides ReadOnly Property RequiresValidationContext As Boolean
            Get
                ' Returns True, so the attribute runs only through the IsValid overload that
                ' carries a ValidationContext.
                Return True
            End Get
        End Property

        Protected Overrides Function IsValid(ByVal value As Object, ByVal validationContext As ValidationContext) As ValidationResult
            Dim vm = validationContext.ObjectInstance
            ' A null value becomes an empty string, which Directory.Exists rejects. Null therefore
            ' fails here as well as under Required.
            Dim sPath = If(value IsNot Nothing, value.ToString, String.Empty) ' on recupere le chemin saisi 

            ' Si le chemin n'est pas trouvé retouner le message ...
            Dim bExist = Directory.Exists(sPath)
            ' Directory.Exists is False for files, bad paths and unreadable locations, so all of
            ' these report the error.
            If Not bExist Then Return New ValidationResult(GetErrorMessage(validationContext))

            Return ValidationResult.Success
        End Function
        ' proprieté dans ValidationAttribute 
        ' ErrorMessage -- Le message en cas d'erreur 
        Private Function GetErrorMessage(ByVal validationContext As ValidationContext) As String
            ' Falls back to "Pas de message" when no ErrorMessage is given.
            If String.IsNullOrEmpty(ErrorMessage) Then Return msg0 Else Return ErrorMessage
        End Function
        Private Const msg0 As String = "Pas de message"

    End Class
End Namespace
