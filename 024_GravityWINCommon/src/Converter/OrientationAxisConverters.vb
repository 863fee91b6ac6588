Option Compare Text

Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data

' 030 XamBranch.xaml names this namespace with this casing (clr-namespace:Gravity.Win.Common.Converter),
' and XAML matches CLR namespaces by case, so it is declared from Global.
Namespace Global.Gravity.Win.Common.Converter

    ''' <summary>
    ''' True when the bound orientation axis (an enum value or its name) is the axis named by the
    ''' converter parameter; back, True gives the parameter's axis and False leaves the source alone.
    ''' </summary>
    Public Class OrientationAxis2BoolConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            If value Is Nothing OrElse parameter Is Nothing Then Return False
            Return value.ToString() = parameter.ToString()
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            If parameter Is Nothing OrElse Not TypeOf value Is Boolean OrElse Not CBool(value) Then Return Binding.DoNothing
            If targetType IsNot Nothing AndAlso targetType.IsEnum Then Return [Enum].Parse(targetType, parameter.ToString(), True)
            Return parameter
        End Function
    End Class

    ''' <summary>
    ''' Visible when the bound orientation axis is the axis named by the converter parameter, else Collapsed.
    ''' </summary>
    Public Class OrientationAxis2VisibilityConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            If value IsNot Nothing AndAlso parameter IsNot Nothing AndAlso value.ToString() = parameter.ToString() Then Return Visibility.Visible
            Return Visibility.Collapsed
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Return Binding.DoNothing
        End Function
    End Class

End Namespace
