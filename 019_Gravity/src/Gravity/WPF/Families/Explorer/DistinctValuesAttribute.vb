Imports System.Collections.Generic
Imports System.ComponentModel.DataAnnotations
Imports System.Linq
Imports System.Runtime.CompilerServices

Namespace Gravity.WPF.Families.Explorer
    ''' <summary>
    ''' Valid when a sequence of strings holds no duplicate. Null, empty sequences and anything that
    ''' is not IEnumerable(Of String) pass.
    ''' </summary>
    Public Class DistinctValuesAttribute
        Inherits ValidationAttribute

        ''' <summary>
        ''' TypeId defaults to the attribute's Type, so the message starts with its full type name.
        ''' </summary>
        Public Sub New()
            ' On leur assigne une valeur par défaut. 
            Me.ErrorMessage = String.Format("{0} contient une valeur en double", Me.TypeId)
        End Sub

        Public Sub New(ByVal errorMessage As String)
            Me.ErrorMessage = errorMessage
        End Sub

        Public Overrides Function IsValid(ByVal value As Object) As Boolean
            Dim values = TryCast(value, IEnumerable(Of String))
            If values IsNot Nothing AndAlso values.Any Then
                ' Duplicates are found by ordinal, case-sensitive comparison: {"a","A"} passes,
                ' {"a","a"} fails. The sequence is enumerated several times, so a lazy source runs
                ' more than once.
                Return values.Distinct.Count = values.Count
            Else
                ' Pas de Attribute pas besoin de faire des expressions plus complexes. 
                Return True
            End If
        End Function

        Protected Overrides Function IsValid(ByVal value As Object, ByVal validationContext As ValidationContext) As ValidationResult
            If Not IsValid(value) Then
                ' Dans la dernière surcharge de l'attribut ValidationResult vous trouverez un IEnumerable(String). 
                ' Il est possible donc de nommer plusieurs propriétés couvert par l´erreur. 
                ' La valeur dans ce cas est le MemberName = Nom de la propriété. 
                ' Vu que nous sommes une Attribute générique nous allons prendre le nom du Type de l'attribut. 
                Return New ValidationResult(ErrorMessage, New List(Of String)() From {Me.TypeId.ToString()})
            Else
                Return ValidationResult.Success
            End If
        End Function
    End Class

End Namespace
