Imports System.Globalization
Imports System.Windows.Data

' XamBranch.xaml maps this namespace (clr-namespace:Gravity.API.UI.Converter), held in this assembly.
Namespace Global.Gravity.API.UI.Converter

    ''' <summary>
    ''' Passes the bound value to the combo as it is; back, refuses (leaves the source alone) a value
    ''' that is Nothing, as a combo gives when its list no longer holds the selected value.
    ''' </summary>
    Public Class RefuseIfNotEqualConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            Return value
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            If value Is Nothing Then Return Binding.DoNothing
            Return value
        End Function
    End Class

    ''' <summary>True when the bound number is above 0 (a branch diameter or a K maximum), as XamBranch's setters do.</summary>
    Public Class Data2BoolConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            If value Is Nothing OrElse Not IsNumeric(value) Then Return False
            Return CDbl(value) > 0
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Return Binding.DoNothing
        End Function
    End Class

    ''' <summary>CanBeCut as text: 1 (or more) "Oui", 0 "Non", -1 (not set) empty.</summary>
    Public Class CoupableBoolConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            If value Is Nothing OrElse Not IsNumeric(value) Then Return String.Empty
            Select Case CInt(value)
                Case Is > 0 : Return "Oui"
                Case 0 : Return "Non"
                Case Else : Return String.Empty
            End Select
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Return Binding.DoNothing
        End Function
    End Class
End Namespace
