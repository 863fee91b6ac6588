' Turns a Revit built-in category into its display label for a WPF binding. Any text given as the
' binding parameter is placed in front of the label. Conversion back is not supported.
Imports Autodesk.Revit.DB
Imports System.Windows.Data

Namespace Converters
Public Class BuiltInCategoryToStringConverter
  Implements IValueConverter

  Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert

    Dim builtInCategory As BuiltInCategory = CType(value, BuiltInCategory)

    Dim result As String = String.Empty
    If parameter IsNot Nothing Then result = parameter.ToString

    ' For example, the parameter "Category: " gives "Category: " followed by the label. With no
    ' parameter the label stands alone.
    Return String.Format("{0}{1}", result, LabelUtils.GetLabelFor(builtInCategory))
  End Function

  Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
    Throw New NotImplementedException
  End Function
End Class
End Namespace
