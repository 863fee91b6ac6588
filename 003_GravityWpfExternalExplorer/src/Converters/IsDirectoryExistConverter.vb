' Binds a folder path to True or False depending on whether that folder exists on disk when the
' binding is evaluated; converting back throws.
Imports System.IO

Namespace Converters
    ''' <summary>
    ''' Retourne True quand le dossier indiqué par la valeur existe
    ''' </summary>
    Public Class IsDirectoryExistConverter
        Implements System.Windows.Data.IValueConverter

        Public Function Convert(values As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            ' Directory.Exists returns False for a null, empty or malformed path and for a path
            ' naming a file, so only a value CStr cannot convert to a string makes this throw.
            Return Directory.Exists(CStr(values))
        End Function

        Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
