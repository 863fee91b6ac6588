' Reads a public property's value by name through reflection. Under Option Compare Text the name
' match ignores case, and Single requires exactly one match.
Option Compare Text
Imports System.Reflection
Namespace Gravity.WPF.Licence.Extension
Module ObjectExtensions
    Function GetPropertyValue(ByVal instanceObject As Object, ByVal propertyName As String) As Object
        Return instanceObject.GetType().GetProperties().Single(Function(pi) pi.Name = propertyName).GetValue(instanceObject, Nothing)
    End Function
End Module
End Namespace
