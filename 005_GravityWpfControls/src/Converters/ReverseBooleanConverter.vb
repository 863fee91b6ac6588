Imports System.Windows
Imports System.Windows.Data

Namespace Converters
    ''' <summary>
    ''' Convertisseur qui permet de garder une logique inverse. La valeur initiale est disponible en utilisation standart et sa valeur inverse est disponnible dans l'autre sens.
    ''' </summary>
    Public Class ReverseBooleanConverter
        Implements IValueConverter
        ''' <summary>
        ''' Méthode de conversion.
        ''' </summary>
        ''' <param name="value">Objet à traiter.</param>
        ''' <param name="targetType">Type cible.</param>
        ''' <param name="parameter">Information sup.</param>
        ''' <param name="culture">Culture utilisée pour masquer les différences existantes entre les formats d'affichage.</param>
        Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            ' CBool(Nothing) is False, so a null value becomes True. A string such as "False" is
            ' parsed before it is negated.
            Return Not CBool(value)
        End Function

        ''' <summary>
        ''' Méthode de conversion.
        ''' </summary>
        ''' <param name="value">Objet à traiter.</param>
        ''' <param name="targetType">Type cible.</param>
        ''' <param name="parameter">Information sup.</param>
        ''' <param name="culture">Culture utilisée pour masquer les différences existantes entre les formats d'affichage.</param>
        Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            ' Both directions negate, so a two-way binding returns the original value after a
            ' round trip.
            Return Not CBool(value)
        End Function
    End Class
End Namespace
