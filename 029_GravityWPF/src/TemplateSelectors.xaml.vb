' A template selector that picks between two templates set as properties, according to the
' ItemSelector value of the item. Any other value keeps the base class's choice.
Imports System.Windows
Imports System.Windows.Controls


Namespace Gravity.WPF
Public Class TemplateSelectors
    Inherits DataTemplateSelector
    Public Property WrapPanelTemplate() As DataTemplate
    Public Property InLineTemplate() As DataTemplate

    Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
        Dim template As DataTemplate = MyBase.SelectTemplate(item, container)
        ' The item is converted with CType, so it must be an ItemSelector value or something
        ' convertible to one.
        Select Case CType(item, ItemSelector)
            Case ItemSelector.WrapPanelTemplate : template = WrapPanelTemplate
            Case ItemSelector.InLineTemplate : template = InLineTemplate
        End Select
        Return template
    End Function
End Class
End Namespace
