' WPF binding converters. Four convert in one direction or both: Boolean to Integer, Integer to
' Boolean, Boolean to Visibility with optional inversion, and Boolean negation. Three multi-value
' converters enable buttons and build a tooltip. They keep no state, so each result depends only
' on the arguments of that call.
Imports System.Windows
Imports System.Windows.Data

Namespace Converters


    <ValueConversion(GetType(Boolean), GetType(Integer))>
Public Class BooleanToIntegerConverter
    Implements IValueConverter
    Public Function Convert(ByVal value As Object, _
                            ByVal targetType As Type, _
                            ByVal parameter As Object, _
                            ByVal culture As System.Globalization.CultureInfo) As Object _
                            Implements IValueConverter.Convert

        ' The binding target must be an Integer property, or the conversion throws.
        If targetType IsNot GetType(Integer) Then
            Throw New InvalidOperationException("La cible doit être un Integer")
        End If

            ' True gives 1 and False gives 0.
            Return IIf(CBool(value), 1, 0)
    End Function
    Public Function ConvertBack(ByVal value As Object, _
                                ByVal targetType As Type, _
                                ByVal parameter As Object, _
                                ByVal culture As System.Globalization.CultureInfo) As Object _
                                Implements IValueConverter.ConvertBack
            ' Only 1 maps back to True, so values such as 2 or -1 give False.
            Return IIf(CInt(value) = 1, True, False)
    End Function
End Class

Public Class IntegerToBooleanConverter
        Implements IValueConverter
        Public Function Convert(ByVal value As Object, _
                                ByVal targetType As Type, _
                                ByVal parameter As Object, _
                                ByVal culture As System.Globalization.CultureInfo) As Object _
                                Implements IValueConverter.Convert
            ' Same mapping as BooleanToIntegerConverter, but without the target-type check.
            Return IIf(CInt(value) = 1, True, False)
        End Function

        Public Function ConvertBack(ByVal value As Object, _
                                    ByVal targetType As Type, _
                                    ByVal parameter As Object, _
                                    ByVal culture As System.Globalization.CultureInfo) As Object _
                                    Implements IValueConverter.ConvertBack
            Return IIf(CBool(value), 1, 0)
        End Function

    End Class

    Public Class BooleanToVisibilityConverter

        Implements IValueConverter
        ' Convert a boolean value to visible or hidden
        Public Function Convert(ByVal value As Object, ByVal targetType As Type,
        ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            Dim isVisible = CBool(value)

            ' The converter parameter turns on inversion. ConverterParameter=True makes True
            ' hidden. With no parameter, CBool(Nothing) is False and the value is used as is.
            If CBool(parameter) = True Then
                ' Interversion
                isVisible = Not isVisible
            End If

            ' Hidden keeps the element's layout space, unlike Collapsed.
            Return IIf(isVisible, Visibility.Visible, Visibility.Hidden)
        End Function

        ' Convert a visible or hidden value to boolean
        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type,
        ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' The Visibility enum maps to integers: Visible is 0, Hidden is 1 and Collapsed is 2.
            ' Only Visible reads back as True.
            Dim visibilityValue = CInt(value)

            If CBool(parameter) = True Then
                ' Interversion
                visibilityValue = IIf(visibilityValue = 0, 1, 0)
            End If

            Return IIf(visibilityValue = 0, True, False)
        End Function
    End Class
    <ValueConversion(GetType(Boolean), GetType(Boolean))>
    Public Class InverseBooleanConverter
        Implements IValueConverter
        Public Function Convert(ByVal value As Object, _
                                ByVal targetType As Type, _
                                ByVal parameter As Object, _
                                ByVal culture As System.Globalization.CultureInfo) As Object _
                                Implements IValueConverter.Convert
            ' Usable only on Boolean targets; other target types throw.
            If targetType IsNot GetType(Boolean) Then
                Throw New InvalidOperationException("La cible doit être un booléen")
            End If
            Return Not CBool(value)
        End Function
        Public Function ConvertBack(ByVal value As Object, _
                                    ByVal targetType As Type, _
                                    ByVal parameter As Object, _
                                    ByVal culture As System.Globalization.CultureInfo) As Object _
                                    Implements IValueConverter.ConvertBack
            ' One-way only, so a two-way binding fails on write-back.
            Throw New NotSupportedException()
        End Function
    End Class



    Public Class IsEnabledConverter
        Implements IMultiValueConverter

        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
            ' The bound values must arrive in this order: the connector index first, then the
            ' connector. The control is enabled only when the index is above zero and a connector
            ' is set. Binding any other type to the second slot makes CType throw.
            Dim indexConnector = CInt(values(0))
            Dim selectedConnector = CType(values(1), Autodesk.Revit.DB.Connector)
            Return (indexConnector > 0 And selectedConnector IsNot Nothing)
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class

    Public Class IsEnabledButtonSelectRefConnectorConverter
        Implements IMultiValueConverter

        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
            ' The control is enabled while a reference connector is available and the reference
            ' button has not yet been used.
            Dim IsRefConnectorAvaible = CBool(values(0))
            Dim IsButtonRefPicked = CBool(values(1))
            Return IsRefConnectorAvaible And Not (IsButtonRefPicked)
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class

    Public Class ToolTipIncrementRotationConverter
        Implements IMultiValueConverter

        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
            ' Joins the first value's text with the second value, read as a Double and formatted
            ' in the current culture. For example, "Step " and 15 give "Step 15".
            Return values(0).ToString & CDbl(values(1)).ToString
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class

End Namespace
