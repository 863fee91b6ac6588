' Chooses between two WPF data templates by converting the bound item to an ItemSelector value;
' the caller assigns both templates through the properties.
Imports System.Windows
Imports System.Windows.Controls

Public Enum ItemSelector
    WrapPanelTemplate
    InLineTemplate
End Enum

Public Class TemplateSelectors
    Inherits DataTemplateSelector
    Public Property WrapPanelTemplate As DataTemplate

    Public Property InLineTemplate As DataTemplate


    Public Overrides Function SelectTemplate(ByVal item As Object, ByVal container As DependencyObject) As DataTemplate

        ' The base result is kept as the fallback for values matching neither member.
        Dim template As DataTemplate = MyBase.SelectTemplate(item, container)

        ' A Nothing item converts to 0, which is WrapPanelTemplate.
        Select Case CType(item, ItemSelector)


            Case ItemSelector.WrapPanelTemplate

                template = Me.WrapPanelTemplate
            Case ItemSelector.InLineTemplate

                template = Me.InLineTemplate


        End Select
        Return template
    End Function
End Class
