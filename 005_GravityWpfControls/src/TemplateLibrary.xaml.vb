' Picks one of three data templates for an item by its ItemSelector value. Classification,
' Categorie and SousCategorie each map to the matching template property set from XAML, and any
' other value keeps the template that the base selector returns.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Windows
Imports System.Windows.Controls

Public Class TemplateSelectors : Inherits DataTemplateSelector

    Public Property ClassificationTemplate As DataTemplate
    Public Property CategorieTemplate As DataTemplate
    Public Property SousCategorieTemplate As DataTemplate

    Public Overrides Function SelectTemplate(ByVal item As Object, ByVal container As DependencyObject) As DataTemplate

        Dim dt As DataTemplate = MyBase.SelectTemplate(item, container)

        Select Case CType(item, ItemSelector)
            Case ItemSelector.Classification
                dt = ClassificationTemplate

            Case ItemSelector.Categorie
                dt = CategorieTemplate

            Case ItemSelector.SousCategorie
                dt = SousCategorieTemplate

        End Select

        Return dt

    End Function

End Class
