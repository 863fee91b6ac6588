' Picks between two templates for a combo box item: when the container's templated parent is the
' ComboBox itself, the item is drawn in the box's own selection area and gets
' SelectedItemTemplate; items inside the drop-down get ItemTemplate.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives


Namespace Gravity.WPF
Public Class ComboBoxItemTemplateSelector
    Inherits DataTemplateSelector
    Public Property SelectedItemTemplate As DataTemplate
    Public Property ItemTemplate As DataTemplate

    Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
        Dim ok As Boolean = False

        Dim dp As FrameworkElement = TryCast(container, FrameworkElement)
        If (Not (dp Is Nothing)) Then
            ' A container that is not a FrameworkElement, or has no templated parent, falls
            ' through to ItemTemplate.
            Dim par As DependencyObject = dp.TemplatedParent
            If (Not (par Is Nothing)) Then
                If TypeOf par Is ComboBox Then
                    ok = True
                End If
            End If
        End If

        If (ok) Then
            Return SelectedItemTemplate
        Else
            Return ItemTemplate
        End If
    End Function


End Class
End Namespace
