' Lets an Infragistics value editor show and edit a WPF Point. A Point becomes its ToString text,
' and other values go through the library's data conversion using the editor's format. Text is
' parsed back with Point.Parse.
Imports [Infragistics].Windows.Editors
Imports System.Windows.Data
Imports System.Windows

Namespace Converters
Public Class MyPointConverter
  Implements IValueConverter

  Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
    ' The editor is expected as the binding parameter, because the non-Point path reads its
    ' FormatProvider and Format.
    Dim ed As ValueEditor = TryCast(parameter, ValueEditor)

    ' Points going to a string target skip the editor's formatting and use the plain Point text.
    If TypeOf value Is Point AndAlso targetType Is GetType(String) Then
      Return value.ToString()
    End If

    Return [Infragistics].CoreUtilities.ConvertDataValue(value, targetType, ed.FormatProvider, ed.Format)
  End Function

  Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
    ' The text must be in a form Point.Parse accepts, such as "10,20".
    Return Point.Parse(If(value IsNot Nothing, value.ToString(), String.Empty))
  End Function
End Class
End Namespace
