Imports System.ComponentModel.DataAnnotations

''' <summary>
''' Valid when the value stands to another property of the same object as ComparisonType says;
''' EqualTo compares with Equals, the others with the default comparer (Nothing sorts first).
''' </summary>
Public Class ComparisonAttribute
    Inherits ValidationAttribute

    ''' <summary>
    ''' Looked up by reflection on the validated object's type at each validation.
    ''' </summary>
    Private ReadOnly OtherPropertyName As String
    Private ReadOnly Comparison As ComparisonType

    Public Sub New(otherProperty As String, comparisonType As ComparisonType)
        OtherPropertyName = otherProperty
        Comparison = comparisonType
    End Sub

    ''' <summary>
    ''' True because IsValid needs ObjectType and ObjectInstance to read the other property.
    ''' </summary>
    Public Overrides ReadOnly Property RequiresValidationContext As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides Function IsValid(value As Object, validationContext As ValidationContext) As ValidationResult
        ' If no public property has this name, GetProperty returns Nothing and this line throws.
        Dim OtherValue As Object = validationContext.ObjectType.GetProperty(OtherPropertyName).GetValue(validationContext.ObjectInstance)
        Dim Valid As Boolean
        If Comparison = ComparisonType.EqualTo Then
            ' Shared Equals treats two Nothing values as equal, but a boxed Integer 3 and a Double
            ' 3.0 as different.
            Valid = Equals(value, OtherValue)
        Else
            ' IComparable order: with value 5 and other 3, Order > 0, so GreaterThan passes.
            ' Values of mixed types, such as Integer against Double, throw.
            Dim Order As Integer = Collections.Comparer.Default.Compare(value, OtherValue)
            Select Case Comparison
                Case ComparisonType.LessThan : Valid = Order < 0
                Case ComparisonType.LessThanOrEqualTo : Valid = Order <= 0
                Case ComparisonType.GreaterThan : Valid = Order > 0
                Case ComparisonType.GreaterThanOrEqualTo : Valid = Order >= 0
            End Select
        End If
        If Valid Then Return ValidationResult.Success
        ' Without ErrorMessage the text reads like "End : GreaterThan Start", because the enum is
        ' printed by its name.
        Return New ValidationResult(If(String.IsNullOrEmpty(ErrorMessage), $"{validationContext.MemberName} : {Comparison} {OtherPropertyName}", ErrorMessage))
    End Function
End Class
