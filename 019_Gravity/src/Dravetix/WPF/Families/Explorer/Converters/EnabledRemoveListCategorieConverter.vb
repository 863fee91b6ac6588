' Turns a bound number into a Boolean for enabling a control: nonzero gives True and zero gives
' False; CInt of Nothing is 0, so an unset value also gives False.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data


Namespace Gravity.WPF.Families.Explorer.Converters
''' <summary>
'''  Converter 
''' </summary>
Public Class EnabledRemoveListCategorieConverter
    Implements IValueConverter
    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) _
    As Object Implements IValueConverter.Convert
        Return CInt(value) <> 0
    End Function
    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object,
                                ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' One-way only; binding back throws.
        Throw New NotImplementedException()
    End Function
End Class
End Namespace
