' Maps a Boolean to Visible or Hidden; Hidden keeps the element's layout space, unlike Collapsed.
Imports System.Windows
Imports System.Globalization
Imports System.Windows.Data

Namespace Converters
Public Class ValueVisibilityConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Return If(CBool(value), Visibility.Visible, Visibility.Hidden)
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' Visible has the underlying value 0, so it converts back to True, while Hidden and
        ' Collapsed give False.
        Return CByte(value) = 0
    End Function
End Class
End Namespace
