Imports System.Globalization
Imports System.Windows.Data

Namespace Converters
    ''' <summary>
    ''' Represents converter that converts string to upper case or lower case.
    ''' </summary>
    Public Class StringCaseConverter
        Implements IValueConverter

        ''' <summary>
        ''' The  _string case.
        ''' </summary>
        Private _StringCase As StringCase = StringCase.Upper

        ''' <summary>
        ''' Gets or sets the string case.
        ''' </summary>
        ''' <value>The case of a string.</value>
        Public Property StringCase As StringCase
            Get
                ' Defaults to Upper, so a converter declared without StringCase upper-cases its
                ' input.
                Return Me._StringCase
            End Get
            Set(value As StringCase)
                Me._StringCase = value
            End Set
        End Property

        ''' <summary>
        ''' Convert value.
        ''' </summary>
        ''' <param name="value">The value.</param>
        ''' <param name="targetType">Type of the target.</param>
        ''' <param name="parameter">The parameter.</param>
        ''' <param name="culture">The culture.</param>
        ''' <returns>A converted value.</returns>
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert

            ' Nothing becomes an empty string rather than flowing on to ToString.
            If value Is Nothing Then
                Return String.Empty
            End If

            'Bug XAML designer can pass any type to converter when binding is not valid.
            Dim result As String = value.ToString()

            ' The binding's culture drives casing. Under tr-TR, "title" upper-cases to "TİTLE"
            ' with a dotted capital I. Any StringCase other than Upper or Lower returns the text
            ' unchanged.
            If (Me.StringCase = StringCase.Upper) Then
                result = result.ToUpper(culture)
            ElseIf (Me.StringCase = StringCase.Lower) Then
                result = result.ToLower(culture)
            End If

            Return result
        End Function

        ''' <summary>
        ''' ConvertBack is not supported.
        ''' </summary>
        ''' <param name="value">The value.</param>
        ''' <param name="targetType">The target type.</param>
        ''' <param name="parameter">The parameter.</param>
        ''' <param name="culture">The culture.</param>
        ''' <returns>We will raise NotImplementedException.</returns>
        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object _
            Implements IValueConverter.ConvertBack

            Throw New NotImplementedException()
        End Function
    End Class

End Namespace
