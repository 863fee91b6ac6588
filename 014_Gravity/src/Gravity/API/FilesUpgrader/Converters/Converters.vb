Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data

Namespace Global.Gravity.API.FilesUpgrader.Converters
''' <summary>
''' Flips a bound Boolean, for example to enable a control while a flag is False. The attribute
''' declares Boolean as both the source and the target type.
''' </summary>
<ValueConversionAttribute(GetType(Boolean), GetType(Boolean))>
Public Class InverseBooleanConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert

        ' Only Boolean targets are accepted. Any other target throws.
        If targetType IsNot GetType(Boolean) Then
            Throw New InvalidOperationException("La cible doit être un booléen")
        End If

        ' VB converts Nothing to False here, so a null source value produces True.
        Return Not CType(value, Boolean)
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' Converting back always throws, so this converter works only in bindings that never write
        ' to the source.
        Throw New NotSupportedException
    End Function
End Class

''' <summary>
''' Produces True when the bound string names an existing directory. Directory.Exists returns False
''' for Nothing, empty or malformed paths rather than throwing, so those show as missing.
''' </summary>
Public Class IsDirectoryExistConverter
    Implements IValueConverter

    Public Function Convert(ByVal values As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        Return System.IO.Directory.Exists(CType(values, String))
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

''' <summary>
''' With parameter True the result is inverted, so a missing folder is Visible and an existing one
''' is Collapsed.
''' </summary>
Public Class VisibilityDirectoryExistConverter
    Implements IValueConverter

    Public Function Convert(ByVal values As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim folderPath As String = CType(values, String)
        ' CBool turns a missing parameter into False, which gives the direct mapping, and parses a
        ' XAML string such as "True" into True.
        Dim isTrue = CBool(parameter)
        If isTrue Then Return If(System.IO.Directory.Exists(folderPath), Visibility.Collapsed, Visibility.Visible)
        Return If(System.IO.Directory.Exists(folderPath), Visibility.Visible, Visibility.Collapsed)
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
''' <summary>
''' Combines several bound paths into one Boolean, for example to enable an action only when every
''' chosen folder exists.
''' </summary>
Public Class IsPathsValidMultiConverter
    Implements IMultiValueConverter

    Public Function Convert(ByVal values As Object(), ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        Dim pass As Boolean = True
        For Each item As Object In values
            ' Unset bindings are skipped so that they do not count as invalid paths. An empty set
            ' of values returns True.
            If item IsNot DependencyProperty.UnsetValue Then
                ' One missing folder sets the result to False for good, but the loop still checks
                ' the remaining items.
                If Not System.IO.Directory.Exists(CType(item, String)) Then
                    pass = False
                End If
            End If
        Next
        Return pass
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetTypes As Type(), ByVal parameter As Object, ByVal culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        ' Returning Nothing leaves all source values unchanged.
        Return Nothing
    End Function
End Class

''' <summary>
''' Maps a count to whether anything is present: 3 gives True, while 0 or a negative count gives
''' False.
''' </summary>
Public Class ListCountToBooleanConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' CInt turns Nothing into 0, so a null count gives False.
        Return If(CInt(value) > 0, True, False)
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' True gives 1 and False gives 0.
        Return IIf(CBool(value), 1, 0)
    End Function
End Class
Public Class EvalIntegerToBooleanConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim IntegerValue = CInt(value)
        ' The parameter usually comes from XAML as a string such as "2", which CInt parses. With
        ' no parameter it becomes 0, so the test is simply whether the value is positive.
        Dim Validator = CInt(parameter)
        ' Strictly greater than the parameter. For example, value 3 with parameter 2 is True,
        ' while 2 with 2 is False.
        Return (IntegerValue > Validator)
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' The comparison cannot be reversed, so converting back throws.
        Throw New NotImplementedException
    End Function
End Class
''' <summary>
''' Treats a numeric source as a Visibility and lets the parameter replace only the zero (Visible)
''' case.
''' </summary>
Public Class VisibilityConverter
    Implements IValueConverter

    Public Function Convert(ByVal values As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' Both bytes are read as Visibility values: 0 Visible, 1 Hidden, 2 Collapsed. A zero value
        ' returns the parameter's visibility, and any other value is returned as itself, so 2
        ' gives Collapsed.
        Dim VisibilityIfZERO As Visibility = CType(parameter, Byte)
        ' Converting a number outside 0 to 255 to Byte raises an OverflowException, and this also
        ' applies to the parameter above.
        Dim ReturnedVisibility As Visibility = CType(values, Byte)
        ' For example, with parameter 2, a value of 0 gives Collapsed while a value of 1 stays
        ' Hidden.
        If CType(values, Byte) = 0 Then Return VisibilityIfZERO Else Return ReturnedVisibility

    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function

End Class

''' <summary>
''' Hidden elements use Collapsed rather than Hidden, so they also give up their layout space.
''' </summary>
Public Class BooleanToVisibilityConverter
    Implements IValueConverter
    Public Function Convert(ByVal values As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert

        ' With no parameter or with True, True maps to Visible. With a False parameter the mapping
        ' is inverted.
        If (parameter Is Nothing) Then
            ' IIf evaluates both branches and returns a boxed Visibility, which the binding then
            ' applies.
            Return IIf(CType(values, Boolean), Visibility.Visible, Visibility.Collapsed)
        End If

        ' A string parameter such as "False" is parsed by CBool, and text that is not a Boolean
        ' throws.
        Dim isTrue = CBool(parameter)
        If (isTrue) Then
            Return IIf(CType(values, Boolean), Visibility.Visible, Visibility.Collapsed)

        End If
        ' For example, value True with parameter False gives Collapsed, and value False gives
        ' Visible.
        Return IIf(CType(values, Boolean), Visibility.Collapsed, Visibility.Visible)
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' The mapping is only used from source to target, and converting back throws.
        Throw New NotImplementedException()
    End Function
End Class

End Namespace
