' Small converters that turn a bound value into a Visibility or a Boolean for display: a flag
' becomes Visible or Hidden, a number is compared with a threshold, and integer codes are tested
' against fixed values. Only ValueVisibilityConverter converts back; the others throw, so they
' need one-way bindings.
Imports System.Windows
Imports System.Windows.Data
Imports System.Globalization

Namespace Gravity.WPF.Converters
Public Class ValueVisibilityConverter

    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert

        Dim visible As Boolean = CBool(value)

        ' Hidden keeps the element's layout space, unlike Collapsed. A null value converts to
        ' False, so the element is hidden.
        Return If(visible, Visibility.Visible, Visibility.Hidden)

    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack

        Dim visibilityValue As Byte = CByte(value)

        ' Compares the enum's byte value with that of Visible, so both Hidden and Collapsed give
        ' False.
        Return (visibilityValue = CByte(Visibility.Visible))

    End Function

End Class

Public Class GreaterThanConverter
    Implements IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements  _
     IValueConverter.Convert

        ' The threshold arrives as a string parameter and is parsed with the current culture. The
        ' test is strict: value 5 with parameter "5" gives False.
        Return CDbl(value) > Double.Parse(TryCast(parameter, String))

    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements _
        IValueConverter.ConvertBack
        Throw New NotImplementedException()

    End Function

End Class

Public Class StatusConverter

    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert

        Dim isFree As Boolean
        ' Only exactly 1 gives True; 0 or 2 give False.
        isFree = (CInt(value) = 1)

        Return isFree

    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack

        Throw New NotImplementedException

    End Function

End Class
Public Class StatusLicenceConverter

    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert

        Dim isLicence As Boolean
        ' Every value except 2 gives True, including 0.
        isLicence = (CInt(value) <> 2)

        Return isLicence

    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack

        Throw New NotImplementedException

    End Function

End Class
Public Class ListElbowCountConverter

    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert

        Dim isValid As Boolean
        ' The value must be above 3: 4 gives True and 3 gives False.
        isValid = (CInt(value) > 3)

        Return isValid

    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack

        Throw New NotImplementedException

    End Function

End Class
End Namespace
