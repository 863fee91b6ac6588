Imports System.Globalization
Imports System.IO
Imports System.Windows.Data

Namespace Converters
''' <summary>
''' WPF binding converter that turns a path string into a Boolean saying whether that directory
''' exists when the binding evaluates.
''' </summary>
Public Class IsDirectoryExistConverter
    Implements IValueConverter

    Public Function Convert(values As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' A bound value that is not a String or Nothing makes CType throw InvalidCastException.
        Dim directoryPath As String = CType(values, String)
        ' Directory.Exists returns False rather than throwing for Nothing, empty, malformed or
        ' inaccessible paths.
        Return Directory.Exists(directoryPath)
    End Function

    ''' <summary>
    ''' Only source-to-target conversion is supported, so bindings must not write back through this
    ''' converter.
    ''' </summary>
    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
End Namespace
