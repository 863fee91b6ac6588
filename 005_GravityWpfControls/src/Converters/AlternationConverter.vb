Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Markup

Namespace Converters
    ''' <summary>
    ''' Convertisseur associant une collection de valeurs aux différents indices issus du traitement d'un entier.
    ''' </summary>
    <ContentProperty(NameOf(AlternationConverter.Values))> Public Class AlternationConverter
        Implements IValueConverter

        ''' <summary>
        ''' Created here so Values is never Nothing and items declared as XAML content are added to
        ''' this same list.
        ''' </summary>
        Private _Values As IList = New List(Of Object)

        ''' <summary>
        ''' Collection de valeurs possibles.
        ''' </summary>
        Public ReadOnly Property Values As IList
            Get
                Return _Values
            End Get
        End Property


        ''' <summary>
        ''' Conversion en valeur.
        ''' </summary>
        ''' <param name="o">Objet à traiter.</param>
        ''' <param name="targetType">Type cible.</param>
        ''' <param name="parameter">Information sup.</param>
        ''' <param name="culture">Culture utilisée pour masquer les différences existantes entre les formats d'affichage.</param>
        Public Function Convert(ByVal o As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            ' A non-Integer value or an empty list yields UnsetValue, so the binding uses its
            ' FallbackValue or the target's default.
            If _Values.Count > 0 AndAlso TypeOf o Is Integer Then
                ' Get the integer and ensure that it is always positive
                Dim index As Integer = CInt(o) Mod _Values.Count
                ' Shifts a negative remainder into range, so -1 with 3 values becomes 2.
                If index < 0 Then index += _Values.Count
                Return _Values(index)
            End If
            Return DependencyProperty.UnsetValue
        End Function

        ''' <summary>
        ''' Conversion de la valeur vers son origine.
        ''' </summary>
        ''' <param name="o">Objet à traiter.</param>
        ''' <param name="targetType">Type cible.</param>
        ''' <param name="parameter">Information sup.</param>
        ''' <param name="culture">Culture utilisée pour masquer les différences existantes entre les formats d'affichage.</param>
        Public Function ConvertBack(ByVal o As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' Gives -1 when the value is not in the list.
            Return _Values.IndexOf(o)
        End Function

    End Class

End Namespace
