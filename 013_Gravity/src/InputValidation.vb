' Caches, once per type T, each public property that carries ValidationAttribute instances,
' together with a compiled getter for it. It then validates either one property by name or all
' cached properties. The static constructor fills the cache before either Validate overload runs.
' Both overloads read values through the getters, call each attribute's value-only IsValid, and
' collect the ErrorMessage texts of failures.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Linq.Expressions
Imports System.Reflection

Friend NotInheritable Class InputValidation(Of T As IDataErrorInfo)
    ''' <summary>
    ''' Keyed by property name; each entry pairs the compiled getter with that property's
    ''' attributes.
    ''' </summary>
    Private Shared ReadOnly mAllValidators As Dictionary(Of String, KeyValuePair(Of Func(Of T, Object), ValidationAttribute())) = New Dictionary(Of String, KeyValuePair(Of Func(Of T, Object), ValidationAttribute()))()

    Shared Sub New()
        For Each vProperty As PropertyInfo In GetType(T).GetProperties()
            Dim vValidators = GetValidations(vProperty)

            ' Properties without validation attributes are left out, so Validate for their name
            ' returns an empty string.
            If vValidators.Length > 0 Then mAllValidators.Add(vProperty.Name, New KeyValuePair(Of Func(Of T, Object), ValidationAttribute())(CreateValueGetter(vProperty), vValidators))
        Next
    End Sub

    Shared Function Validate(source As T, columnName As String) As String
        Dim vResult As KeyValuePair(Of Func(Of T, Object), ValidationAttribute())

        If mAllValidators.TryGetValue(columnName, vResult) Then
            Dim vPropertyValue = vResult.Key(source)

            ' Failing messages are joined with newlines; an empty result means the property passed
            ' or is not cached.
            Dim vErrorsMessages = vResult.Value.Where(Function(v) Not v.IsValid(vPropertyValue)).Select(Function(v) If(v.ErrorMessage, "")).ToArray()
            Return String.Join(Environment.NewLine, vErrorsMessages)
        End If

        Return String.Empty
    End Function

    Shared Function Validate(source As T) As ICollection(Of String)
        Dim vErrorsList As New List(Of String)

        For Each vValidatorsItem In mAllValidators.Values
            Dim vPropertyValue = vValidatorsItem.Key(source)

            vErrorsList.AddRange(vValidatorsItem.Value.Where(Function(v) Not v.IsValid(vPropertyValue)).Select(Function(v) If(v.ErrorMessage, "")))

        Next

        Return vErrorsList
    End Function


    Private Shared Function GetValidations(property1 As PropertyInfo) As ValidationAttribute()
        Return CType(property1.GetCustomAttributes(GetType(ValidationAttribute), True), ValidationAttribute())
    End Function

    Private Shared Function CreateValueGetter(property1 As PropertyInfo) As Func(Of T, Object)

        Dim vParameterExpression As ParameterExpression = Expression.Parameter(GetType(T), "i")
        Dim vPropertyAccessExpression As Expression = Expression.Property(vParameterExpression, property1)
        ' TypeAs boxes value-type results so that one Func(Of T, Object) fits every property.
        Dim vBoxedProperty As Expression = Expression.TypeAs(vPropertyAccessExpression, GetType(Object))

        Return CType(Expression.Lambda(vBoxedProperty, vParameterExpression).Compile(), Func(Of T, Object))
    End Function
End Class
