' Joins a folder and a file name from two bound values and returns True when no file exists at the
' joined path; values(0) is the folder and values(1) the file name.
Option Compare Text

Imports System.Globalization
Imports System.IO
Imports System.Windows.Data

Namespace Gravity.WPF.RoutingPreference.Converter
Public Class ExistFileMultiConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object _
        Implements IMultiValueConverter.Convert

        Dim strTargetPath As String = String.Empty
        Dim strFilePath As String = String.Empty

        ' When values(1) is Nothing the path stays empty and the result is True, whatever
        ' values(0) holds.
        If values(1) IsNot Nothing Then
            If values(0) IsNot Nothing Then strTargetPath = values(0).ToString
            strFilePath = values(1).ToString

            If String.IsNullOrEmpty(strTargetPath) Then
                strTargetPath = strFilePath
            Else

                ' Example: "C:\Data" and "a.txt" give "C:\Data\a.txt"; an empty folder leaves the
                ' file name on its own.
                strTargetPath = Path.Combine(strTargetPath, strFilePath)
            End If


        End If

        Return Not File.Exists(strTargetPath) Or strTargetPath = String.Empty

    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() _
        Implements IMultiValueConverter.ConvertBack

        Throw New NotImplementedException()
    End Function
End Class
End Namespace
