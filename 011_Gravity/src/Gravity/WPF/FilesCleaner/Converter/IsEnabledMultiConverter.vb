' Combines two bound values into one Boolean: True only when the first is a true selection flag
' and the second, a count, exceeds one.
Imports System.Globalization
Imports System.Windows.Data

Namespace Gravity.WPF.FilesCleaner.Converter

    Public Class IsEnabledMultiConverter
        Implements IMultiValueConverter

        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert

            Dim IsSelected As Boolean = values(0)
            Dim FilesListCount As Integer = values(1)

            ' Selected with 1 file gives False, selected with 2 gives True, and unselected always
            ' gives False.
            Return (IsSelected And FilesListCount > 1)
        End Function

        Public Function ConvertBack(value As Object, targetType() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Return Nothing
        End Function
    End Class


End Namespace
