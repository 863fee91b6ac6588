' Chooses a DataTemplate for each tree item by its runtime type, mapping Classification, Categorie
' and SousCategorie to templates set on the three properties. Any other item keeps whatever the
' base selector returns.
Imports System.Windows.Controls
Imports System.Windows
Imports Gravity.Wpf.ExternalExplorer.ViewModels

Namespace Behaviors
  Public Class TreeTemplateSelector
    Inherits DataTemplateSelector

    Public Property ClassificationTemplate As DataTemplate
    Public Property CategorieTemplate As DataTemplate
    Public Property SousCategorieTemplate As DataTemplate
    Public Overrides Function SelectTemplate(ByVal item As Object, ByVal container As System.Windows.DependencyObject) As System.Windows.DataTemplate
      ' This default stays in place for items matching none of the three types; a matched type
      ' whose property was never set yields Nothing.
      Dim myResult As DataTemplate = MyBase.SelectTemplate(item, container)
      ' Select Case True tests the cases in order, and the first TypeOf check that is true wins.
      Select Case True
        Case TypeOf item Is Classification
          If TypeOf item Is Classification Then
            myResult = ClassificationTemplate
          End If
        Case TypeOf item Is Categorie
          If TypeOf item Is Categorie Then
            myResult = CategorieTemplate
          End If
        Case TypeOf item Is SousCategorie
          If TypeOf item Is SousCategorie Then
            myResult = SousCategorieTemplate
          End If
      End Select
      Return myResult
    End Function

  End Class
End Namespace
