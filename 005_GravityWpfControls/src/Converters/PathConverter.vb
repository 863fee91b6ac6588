Imports System.Windows
Imports System.Windows.Data

Namespace Converters
    ''' <summary>
    ''' Convertisseur permettant d'associer une string au chemin complet d'accé à un repertoire spécifique.
    ''' </summary>
    Public Class PathConverter
        Implements IValueConverter
        ''' <summary>
        ''' Méthode de conversion.
        ''' </summary>
        ''' <param name="value">Représente le chemin du dossier racine.</param>
        ''' <param name="targetType">Type cible.</param>
        ''' <param name="parameter">Représente le chemin vers la famille.</param>
        ''' <param name="culture">Culture utilisée pour masquer les différences existantes entre les formats d'affichage.</param>
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            ' The value and the parameter are joined by a colon, so "C" and "\Families" give
            ' "C:\Families". CStr(Nothing) gives an empty string, so a missing parameter yields
            ' "C:".
            Return String.Format("{0}:{1}", CStr(value), CStr(parameter))
        End Function

        ''' <summary>
        ''' Méthode de conversion.
        ''' </summary>
        ''' <param name="value">Objet à traiter.</param>
        ''' <param name="targetType">Type cible.</param>
        ''' <param name="parameter">Information sup.</param>
        ''' <param name="culture">Culture utilisée pour masquer les différences existantes entre les formats d'affichage.</param>
        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            Return DependencyProperty.UnsetValue
        End Function
    End Class
End Namespace
