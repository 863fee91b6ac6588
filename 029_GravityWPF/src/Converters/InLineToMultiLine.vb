' Shows comma-separated text with one item per line, and only for String targets; ConvertBack
' throws, so the binding must be one-way.
Option Compare Text

Imports System.Windows.Data
Imports System.Globalization

Namespace Gravity.WPF.Converters
Public Class InLineToMultiLine
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert

        If targetType IsNot GetType(String) Then

            Throw New InvalidOperationException("La cible doit être un Texte")

        End If

        Dim Resultat As Object
        Dim FormatReturn As String = "..."

        Dim stringValue As String = If(value Is Nothing, String.Empty, value.ToString)
        ' Null or empty input gives the placeholder "...". Text made only of spaces passes this
        ' test, but TrimEnd below turns it into an empty string.
        If stringValue <> String.Empty Then

            ' Comma-space pairs become bare commas first, so no item keeps a leading space; "a,
            ' b,c" then yields a, b and c on three lines.
            FormatReturn = stringValue.Replace(", ", ",").Replace(",", System.Environment.NewLine)
            FormatReturn = FormatReturn.Replace(",", System.Environment.NewLine)
            ' TrimEnd removes the line break left by a trailing comma, so "a,b," gives two lines
            ' and no blank third line.
            Resultat = FormatReturn.TrimEnd

        Else
            Resultat = FormatReturn

        End If

        Return Resultat

    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack

        Throw New NotImplementedException

    End Function

End Class
End Namespace
