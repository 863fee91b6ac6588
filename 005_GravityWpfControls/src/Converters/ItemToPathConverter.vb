Imports System.IO
Imports System.Windows
Imports System.Windows.Data

Namespace Converters
    ''' <summary>
    ''' Convertisseur chargé d'associer l'accession au répertoire actif à partir de la description complète de son hiérarchie.
    ''' </summary>
    Public Class ItemToPathConverter
        Implements IValueConverter

        ''' <summary>
        ''' Méthode de conversion.
        ''' </summary>
        ''' <param name="value">Objet à traiter.</param>
        ''' <param name="targetType">Type cible.</param>
        ''' <param name="parameter">Information sup.</param>
        ''' <param name="culture">Culture utilisée pour masquer les différences existantes entre les formats d'affichage.</param>
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            ' The value must be a PathItem or Nothing. Nothing produces an empty string rather
            ' than a path.
            Dim i As PathItem = value
            ' Joins the parts as base, version, folder, so "C:\Lib", "V2", "Doors" gives
            ' "C:\Lib\V2\Doors". If a later part is rooted, Path.Combine drops the parts before
            ' it.
            Return If(i IsNot Nothing, Path.Combine(i.FamilyBasePath, i.FamilyVersion, i.FamilyFolder), String.Empty)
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
