Imports System.Globalization
Imports System.Windows.Data
Imports System.Windows.Media

Namespace Gravity.WPF.RotateControl
''' <summary>
''' Turns an angle in degrees into a RotateTransform, and back.
''' </summary>
Public Class RotateConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' CDbl accepts any numeric value or numeric string, and a value of Nothing gives a 0°
        ' rotation.
        Return New RotateTransform(CDbl(value))
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' Only the angle goes back to the source, so a centre set on the transform is lost; a
        ' value that is not a RotateTransform throws.
        Return CType(value, RotateTransform).Angle
    End Function
End Class
End Namespace
