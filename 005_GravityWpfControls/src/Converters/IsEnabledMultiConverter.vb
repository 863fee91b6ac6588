Imports System.Globalization
Imports System.Windows.Data

Namespace Converters
    ''' <summary>
    ''' IsEnabledMultiConverter est un objet convertisseur de biding associant un état autorisé/non autorisé en fonction d'une valeur 
    ''' </summary>
    Public Class IsEnabledMultiConverter
        Implements IMultiValueConverter

        ''' <summary>
        ''' Méthode de conversion.
        ''' </summary>
        ''' <param name="values">Tableau associé des différentes valeurs crées par le Binding.</param>
        ''' <param name="targetType">Type cible.</param>
        ''' <param name="parameter">Information sup.</param>
        ''' <param name="culture">Culture utilisée pour masquer les différences existantes entre les formats d'affichage.</param>
        Function Convert(ByVal values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            ' values(0) must convert to Boolean and values(1) to Integer. The order follows the
            ' child bindings of the MultiBinding.
            If values(0) Is System.Windows.DependencyProperty.UnsetValue OrElse values(1) Is System.Windows.DependencyProperty.UnsetValue Then Return False
            Dim b As Boolean = values(0)
            Dim i As Integer = values(1)
            ' Enabled only when the flag is set and the count is at least 2. For example, (True,
            ' 2) gives True and (True, 1) gives False.
            Return If(b And i > 1, True, False)
        End Function

        ''' <summary>
        ''' Méthode de conversion.
        ''' </summary>
        ''' <param name="value">Objet à traiter.</param>
        ''' <param name="targetTypes">Tableau des types cible.</param>
        ''' <param name="parameter">Information sup.</param>
        ''' <param name="culture">Culture utilisée pour masquer les différences existantes entre les formats d'affichage.</param>
        Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Return Nothing
        End Function
    End Class

End Namespace
