' Maps a bound number to a Boolean whose sense the converter parameter picks, so one converter can
' drive paired bindings.
Imports System
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data


Namespace Gravity.WPF.Families.Explorer.Converters
Public Class TypeListExplorerConverter
    Implements IValueConverter
    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) _
    As Object Implements IValueConverter.Convert
        ' Parameter True returns value <> 0, otherwise value = 0; a missing parameter counts as
        ' False, so a value of 0 then yields True.
        If CBool(parameter) Then
            Convert = CInt(value) <> 0
        Else
            Convert = CInt(value) = 0
        End If
    End Function
    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object,
                                ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
End Namespace
