' Chooses a Visibility from the runtime type of the bound object: Visible for a SousCategorie,
' Collapsed for Classification, Categorie or anything else; converting back throws.
Imports Gravity.Wpf.External.Explorer.ViewModels
Imports System.Windows.Data
Imports System.Globalization
Imports System.Windows

Namespace Converters
    ''' <summary>
    ''' Returns Visible when the value is a SousCategorie, otherwise Collapsed
    ''' </summary>
    Public Class TypeItemConverter
        Implements IValueConverter

        Public Function Convert(values As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            'en fonction du type de l'objet values reçu, retourne la visibilité

            Dim xVisibility As Visibility = Visibility.Collapsed

            ' Select Case on True runs the first Case whose TypeOf test is True, so an object
            ' matching several listed types takes the earliest branch, and Nothing or any other
            ' type matches none and keeps the Collapsed default.
            Dim Rst As Boolean = True
            Select Case Rst
                Case TypeOf values Is Classification
                    xVisibility = Visibility.Collapsed
                Case TypeOf values Is Categorie
                    xVisibility = Visibility.Collapsed
                Case TypeOf values Is SousCategorie
                    xVisibility = Visibility.Visible
            End Select
            Return xVisibility

        End Function

        Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
