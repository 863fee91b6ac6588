' Turns a selection count into a French status message for display; ConvertBack throws, so the
' binding must be one-way.
Imports System.Windows.Data
Imports System.Globalization
Imports System.Windows

Namespace Gravity.WPF.Converters
Public Class ElementCountConverter

    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert

        Dim nbElement As Integer = CInt(value)
        ' IIf evaluates both branches and then picks one: a count of 3 gives the three-elements
        ' message, while 0, a negative count or a null value (CInt turns it into 0) gives the
        ' none-selected text.
        Return IIf(nbElement > 0, String.Format("{0} élément(s) sélectionné(s) pour la rotation...", nbElement), "Aucun élément sélectionné...")

    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack

        Throw New NotImplementedException

    End Function

End Class
End Namespace
