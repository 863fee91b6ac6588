' Yields True only when every bound path names an existing directory, so one Boolean can reflect
' several folder fields at once.
Imports System.Globalization
Imports System.IO
Imports System.Windows
Imports System.Windows.Data

Namespace Converters
Public Class IsPathsValidMultiConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        Dim result As Boolean = True

        For Each value In values
            ' Unresolved bindings are skipped rather than counted as invalid, so an empty array or
            ' all-UnsetValue input gives True.
            If value IsNot DependencyProperty.UnsetValue Then
                Dim filePath As String = CType(value, String)
                If Not Directory.Exists(filePath) Then
                    result = False
                End If
            End If
        Next

        Return result
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Return Nothing
    End Function
End Class
End Namespace
