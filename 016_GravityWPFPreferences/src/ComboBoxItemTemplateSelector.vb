' Picks one of two data templates for ComboBox content depending on where it is shown, and defines
' a plain item record holding an image, name, language and index.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation

Public Class ComboBoxItemTemplateSelector
    Inherits DataTemplateSelector

    Public Property SelectedItemTemplate As DataTemplate
    Public Property ItemTemplate As DataTemplate

    Public Overrides Function SelectTemplate(ByVal item As Object, ByVal container As DependencyObject) As DataTemplate

        Dim inSelection As Boolean = False

        ' A container whose TemplatedParent is the ComboBox itself gets SelectedItemTemplate. A
        ' container that is not a FrameworkElement, or that has any other templated parent, gets
        ' ItemTemplate.
        Dim containerAsFe As FrameworkElement = TryCast(container, FrameworkElement)

        If containerAsFe IsNot Nothing Then
            Dim parent As DependencyObject = containerAsFe.TemplatedParent

            If parent IsNot Nothing AndAlso TypeOf parent Is ComboBox Then
                inSelection = True
            End If
        End If

        If inSelection Then
            Return SelectedItemTemplate
        Else
            Return ItemTemplate
        End If

    End Function

End Class

Public Class LanguageItem
    Public Property Image As System.Windows.Media.Imaging.BitmapImage
    Public Property Name As String
    Public Property Lang As String
    Public Property Index As Integer
End Class
