' Supplies WPF binding converters that turn view-model values into what XAML properties expect:
' integers and booleans into each other, booleans and numbers into Visibility, a path into a flag,
' System.Drawing bitmaps into WPF images, and text into shorter or multi-line forms. The
' single-value classes implement IValueConverter and the multi-value ones IMultiValueConverter, so
' WPF calls Convert with one value or with the bound values in the order a MultiBinding lists
' them. None of the classes hold fields, so calls share no state. Option Compare Text makes every
' string comparison here case-insensitive, which matters for the empty-string checks and for the
' operator keys matched in EvalIntegerValuesMultiConverter.
Option Compare Text

Imports System.Drawing
Imports System.Globalization
Imports System.IO
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

Namespace Converters

    ''' <summary>
    ''' Maps True to 1 and False to 0; CBool also accepts numeric input or the text "True"/"False".
    ''' The ValueConversion attribute only declares the types for tools, while the target check
    ''' below enforces them at run time.
    ''' </summary>
    <ValueConversion(GetType(Boolean), GetType(Integer))>
    Public Class BooleanToIntegerConverter
        Implements IValueConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
            ' A binding whose target property is not an Integer fails at once with this exception
            ' instead of receiving a boxed Integer.
            If targetType IsNot GetType(Integer) Then
                Throw New InvalidOperationException("La cible doit être un Integer")
            End If
            ' IIf evaluates both branches and returns a boxed Object; both branches are constants,
            ' so only the chosen value matters.
            Return IIf(CBool(value), 1, 0)
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' Only exactly 1 converts back to True; 0, 2 or -1 all give False.
            Return IIf(CInt(value) = 1, True, False)
        End Function
    End Class

    ''' <summary>
    ''' Mirror of BooleanToIntegerConverter for a source that holds an Integer: 1 becomes True and
    ''' any other number False, with no check on the target type.
    ''' </summary>
    Public Class IntegerToBooleanConverter
        Implements IValueConverter
        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
            Return IIf(CInt(value) = 1, True, False)
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Return IIf(CBool(value), 1, 0)
        End Function
    End Class

    ''' <summary>
    ''' Shows the element for True and hides it for False while it keeps its layout space, because
    ''' Hidden still takes part in measuring, unlike Collapsed.
    ''' </summary>
    Public Class BooleanToVisibilityConverter
        Implements IValueConverter
        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
            Return IIf(CBool(value), Visibility.Visible, Visibility.Hidden)
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' The value coming back is a Visibility; Visible has the underlying value 0, so
            ' Visible maps back to True, and Hidden (1) and Collapsed (2) map to False.
            Return IIf(CInt(value) = 0, True, False)
        End Function
    End Class

    ''' <summary>
    ''' Same as BooleanToVisibilityConverter except that False gives Collapsed, so the element gives
    ''' up its space in the layout.
    ''' </summary>
    Public Class BooleanToCollapsedConverter
        Implements IValueConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
            Return IIf(CBool(value), Visibility.Visible, Visibility.Collapsed)
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Return IIf(CInt(value) = 0, True, False)
        End Function
    End Class

    ''' <summary>
    ''' Yields True when the bound text is empty or does not name an existing directory, and False
    ''' for a folder that exists.
    ''' </summary>
    Public Class ExistPathConverter
        Implements IValueConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
            Dim _Path As String = value.ToString
            ' Or evaluates both operands, so Directory.Exists is called even for an empty string
            ' before the empty test decides the result.
            Return Not IO.Directory.Exists(_Path) Or _Path = String.Empty
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' UnsetValue tells the binding engine that no value was produced, so a TwoWay binding
            ' leaves the source property untouched.
            Return DependencyProperty.UnsetValue
        End Function

    End Class

    ''' <summary>
    ''' Lets XAML bind an image property straight to a System.Drawing.Bitmap; any other value, an
    ''' ImageSource included, passes through unchanged.
    ''' </summary>
    Public Class ImageConverter
        Implements IValueConverter
        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object _
         Implements IValueConverter.Convert
            If TypeOf value Is Bitmap Then
                Dim _value As Bitmap = value
                Dim _ms As New MemoryStream
                _value.Save(_ms, System.Drawing.Imaging.ImageFormat.Png)
                ' Save leaves the stream positioned at its end; rewinding to 0 lets the decoder
                ' read the PNG from its first byte.
                _ms.Position = 0
                Dim _bmpimg As New BitmapImage
                _bmpimg.BeginInit()
                ' No Using wraps the MemoryStream, so it stays open and referenced as StreamSource
                ' after EndInit.
                _bmpimg.StreamSource = _ms
                _bmpimg.EndInit()
                Return _bmpimg
            Else
                Return value
            End If
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object _
         Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class

    ''' <summary>
    ''' Turns a comma-separated list into one item per line; an empty source shows the placeholder
    ''' "...".
    ''' </summary>
    Public Class InLineToMultiLine
        Implements IValueConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
            If targetType IsNot GetType(String) Then
                Throw New InvalidOperationException("La cible doit être un Texte")
            End If

            Dim _processed As String = "..."
            Dim _intxt As String = value.ToString

            If _intxt <> String.Empty Then
                ' Collapsing ", " into "," first keeps the new lines from starting with a space.
                ' Example: "A, B,C," becomes "A,B,C,", then A, B and C each followed by a newline,
                ' and TrimEnd removes the last newline so three lines remain.
                Dim _temp As String = _intxt.Replace(", ", ",")

                _processed = _temp.Replace(",", System.Environment.NewLine)
                _processed = _processed.Replace(",", System.Environment.NewLine)

                Return _processed.TrimEnd()
            Else
                Return _processed
            End If
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class

    ''' <summary>
    ''' Prefixes a text with a count in parentheses, taking the count from values(0) and the text
    ''' from values(1) in MultiBinding order.
    ''' </summary>
    Public Class InversePositionConverter
        Implements IMultiValueConverter

        Public Function Convert(ByVal values() As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
            ' values(0) is converted implicitly to Integer, so a boxed string such as "4" is
            ' accepted as well as a number.
            Dim _max As Integer = values(0)
            Dim _order As String = values(1).ToString

            ' Example: 3 and "X" give "(3) X"; a count of 0 leaves the text alone.
            If _max = 0 Then
                Return _order
            Else
                Return "(" + _max.ToString + ") " + _order
            End If

        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class

    ''' <summary>
    ''' True when the bound number is above zero; 0 or any negative number gives False.
    ''' </summary>
    Public Class ListCountToBooleanConverter
        Implements IValueConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object _
         Implements IValueConverter.Convert
            Return CType(value, Integer) > 0
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object _
         Implements IValueConverter.ConvertBack
            ' Back conversion can only give 1 or 0, not the original count.
            Return IIf(CBool(value), 1, 0)
        End Function
    End Class

    Public Class EvalIntegerToBooleanConverter
        Implements IValueConverter
        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object _
         Implements IValueConverter.Convert
            Dim _sourceInteger As Integer = value
            ' The ConverterParameter usually arrives from XAML as a string, and the implicit
            ' conversion turns "3" into 3; the result is True only for a strictly greater value,
            ' so 5 gives True and 3 gives False.
            Dim _parameterInteger As Integer = parameter
            Return _sourceInteger > _parameterInteger
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object _
    Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class

    ''' <summary>
    ''' Enabled only when values(0) is True and the count in values(1) is at least 2.
    ''' </summary>
    Public Class IsEnabledMultiConverter
        Implements IMultiValueConverter

        Public Function Convert(ByVal values() As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
            Dim _isstaticstation As Boolean = values(0)

            Dim _listcounter As Integer = values(1)

            ' And on Booleans evaluates both operands. Example: True with a count of 1 gives
            ' False, True with 2 gives True, and False gives False for any count.
            Return _isstaticstation And _listcounter > 1
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' Enables a control when the first bound flag is False or the second is True.
    ''' </summary>
    Public Class IsEnabledConverter
        Implements IMultiValueConverter

        Public Function Convert(ByVal values() As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object _
          Implements IMultiValueConverter.Convert
            Dim _locktransfert As Boolean = Not CBool(values(0))
            Dim _quickrobot As Boolean = values(1)

            ' Example: (False, False) gives True, (True, False) gives False, and (True, True)
            ' gives True because the second flag overrides the first.
            Return _locktransfert Or _quickrobot
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object() _
     Implements IMultiValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function


    End Class

    ''' <summary>
    ''' Compares values(0) with values(1) using the operator named by ConverterParameter, so one
    ''' converter covers all six comparisons from XAML.
    ''' </summary>
    Public Class EvalIntegerValuesMultiConverter
        Implements IMultiValueConverter

        Public Function Convert(ByVal values() As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object _
    Implements IMultiValueConverter.Convert
            Dim _result As Boolean
            Dim _value0 As Integer = values(0)
            Dim _value1 As Integer = values(1)

            Select Case parameter.ToString
                ' Each operator also has a one-letter alias, a through f, so a parameter can be
                ' written without the < character, which XML attribute values must escape; under
                ' Option Compare Text "A" matches too.
                Case ">", "a"
                    _result = _value0 > _value1
                Case "<", "b"
                    _result = _value0 < _value1
                Case "=", "c"
                    _result = _value0 = _value1
                Case ">=", "d"
                    _result = _value0 >= _value1
                Case "<=", "e"
                    _result = _value0 <= _value1
                Case "<>", "f"
                    _result = _value0 <> _value1
            End Select

            ' A parameter matching no case leaves _result at its default False. Example: 4 and 7
            ' with "e" or "<=" give True.
            Return _result

        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object() _
    Implements IMultiValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class

    ''' <summary>
    ''' True while values(0) is strictly greater than values(1); equal values such as 5 and 5 give
    ''' False.
    ''' </summary>
    Public Class ListElbowValuesMultiConverter
        Implements IMultiValueConverter

        Public Function Convert(ByVal values() As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object _
     Implements IMultiValueConverter.Convert
            Dim _maxcount As Integer = values(0)
            Dim _current As Integer = values(1)
            Return _maxcount > _current
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object() _
     Implements IMultiValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class

    ''' <summary>
    ''' Formats the bound value with the composite format string passed as ConverterParameter, using
    ''' the binding's culture.
    ''' </summary>
    <ValueConversion(GetType(Object), GetType(String))> _
    Public Class StringFormatConverter
        Implements IValueConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object _
            Implements IValueConverter.Convert

            ' An unset source is passed through so the binding falls back instead of formatting
            ' the UnsetValue object itself.
            If value Is DependencyProperty.UnsetValue Then
                Return DependencyProperty.UnsetValue
            Else
                ' Example: parameter "{0:N2} m" with 3.456 under en-US yields "3.46 m"; a culture
                ' with a comma decimal separator yields "3,46 m".
                Return String.Format(culture, CStr(parameter), value)
            End If
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object _
                Implements IValueConverter.ConvertBack
            Throw New NotSupportedException()
        End Function
    End Class

    ''' <summary>
    ''' Decides visibility from whether a number is zero, with an optional Boolean
    ''' ConverterParameter that turns the test around.
    ''' </summary>
    Public Class DblValueToVisibilityConverter
        Implements IValueConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
            If parameter IsNot Nothing Then
                ' CBool accepts the parameter as a Boolean or as the text "True"/"False" from
                ' XAML. True shows the element only at zero; False gives the plain mapping, the
                ' same as no parameter.
                If CBool(parameter) Then
                    Return IIf(CDbl(value) = 0, Visibility.Visible, Visibility.Hidden)
                Else
                    Return IIf(CDbl(value) = 0, Visibility.Hidden, Visibility.Visible)
                End If
            End If

            ' Without a parameter, 0 or 0.0 gives Hidden, while 2.5 or -1 gives Visible.
            Return IIf(CDbl(value) = 0, Visibility.Hidden, Visibility.Visible)
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotSupportedException
        End Function
    End Class

    ''' <summary>
    ''' Same rules as DblValueToVisibilityConverter, but uses Collapsed, so a hidden element takes
    ''' no layout space.
    ''' </summary>
    Public Class DblValueToCollapsedConverter
        Implements IValueConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
            If parameter IsNot Nothing Then
                If CBool(parameter) Then
                    Return IIf(CDbl(value) = 0, Visibility.Visible, Visibility.Collapsed)
                Else
                    Return IIf(CDbl(value) = 0, Visibility.Collapsed, Visibility.Visible)
                End If
            End If

            Return IIf(CDbl(value) = 0, Visibility.Collapsed, Visibility.Visible)

        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotSupportedException
        End Function
    End Class

    ''' <summary>
    ''' Shows only the first non-empty line of a multi-line text, or "..." when the text is empty.
    ''' </summary>
    Public Class SplitTextConverter
        Implements IValueConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
            If targetType IsNot GetType(String) Then
                Throw New InvalidOperationException("La cible doit être un Texte")
            End If

            Dim _intxt As String = value.ToString

            If _intxt <> String.Empty Then
                ' Splitting on both CR and LF and dropping empty entries treats CRLF, LF and CR
                ' endings alike. Example: "A", two CRLF pairs, then "B" yields "A" and "B" with no
                ' empty entries, and "A" is returned.
                Dim _temp() As String = _intxt.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                Return _temp.ToList().Item(0)
            Else
                Return "..."
            End If
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotSupportedException()
        End Function
    End Class

End Namespace
