Option Compare Text

Imports System.IO
Imports System.Windows
Imports System.Windows.Data

Namespace Converters
    ''' <summary>
    ''' Convertisseur qui vérifie si un répertoire existe où un chemin est vide avant son utilisation dans le programme.
    ''' </summary>
    Public Class ExistPathConverter
        Implements IValueConverter
        ''' <summary>
        ''' Méthode de conversion.
        ''' </summary>
        ''' <param name="value">Objet à traiter.</param>
        ''' <param name="targetType">Type cible.</param>
        ''' <param name="parameter">Information sup.</param>
        ''' <param name="culture">Culture utilisée pour masquer les différences existantes entre les formats d'affichage.</param>
        Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            ' The value is turned into text before the check, so any object is tested through its
            ' ToString result.
            Dim s As String = If(value Is Nothing, String.Empty, value.ToString)
            ' True means the path cannot be used: an empty string, or a directory that does not
            ' exist. Or evaluates both sides, so Directory.Exists runs even for an empty string.
            Return Not Directory.Exists(s) Or s = String.Empty
        End Function

        ''' <summary>
        ''' Méthode de conversion.
        ''' </summary>
        ''' <param name="value">Objet à traiter.</param>
        ''' <param name="targetType">Type cible.</param>
        ''' <param name="parameter">Information sup.</param>
        ''' <param name="culture">Culture utilisée pour masquer les différences existantes entre les formats d'affichage.</param>
        Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            Return DependencyProperty.UnsetValue
        End Function
    End Class

End Namespace
