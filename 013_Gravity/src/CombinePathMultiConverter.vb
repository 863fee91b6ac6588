' Combines a base folder with a relative path for a multi-binding. The result is an empty string
' unless both bound values are present and the second one starts with "..\". Converting back is
' not supported.
Imports System.Globalization
Imports System.IO
Imports System.Windows.Data

Public Class CombinePathMultiConverter : Implements IMultiValueConverter
    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        Dim vResult As String = String.Empty

        If values(0) IsNot Nothing AndAlso values(1) IsNot Nothing Then
            Dim vSourcePath As String = values(0).ToString()
            Dim vRelativePath As String = values(1).ToString()

            If vRelativePath.StartsWith("..\") Then
                ' Every "..\" is removed rather than resolved, so "C:\Data" with "..\..\Lib" gives
                ' "C:\Data\Lib".
                vResult = Path.Combine(vSourcePath, vRelativePath.Replace("..\", ""))
            End If
        End If

        Return vResult
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
