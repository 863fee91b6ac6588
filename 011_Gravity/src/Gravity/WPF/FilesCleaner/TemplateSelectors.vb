' Chooses a DataTemplate for each item by treating it as an ItemSelector value and returning the
' matching one of three template properties.
Imports System.Windows
Imports System.Windows.Controls

Namespace Gravity.WPF.FilesCleaner
    Public Class TemplateSelectors : Inherits DataTemplateSelector

        Public Property ClassificationTemplate As DataTemplate
        Public Property CategorieTemplate As DataTemplate
        Public Property SousCategorieTemplate As DataTemplate

        Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate

            ' The base selection is kept as the fallback for any ItemSelector value not listed
            ' below; an item that cannot be cast throws.
            Dim Template = MyBase.SelectTemplate(item, container)

            Select Case CType(item, ItemSelector)
                Case ItemSelector.Classification
                    Template = ClassificationTemplate
                Case ItemSelector.Categorie
                    Template = CategorieTemplate
                Case ItemSelector.SousCategorie
                    Template = SousCategorieTemplate
            End Select
            Return Template

        End Function
    End Class

End Namespace
