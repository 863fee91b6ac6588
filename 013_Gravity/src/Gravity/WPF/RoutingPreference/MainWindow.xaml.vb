' Sets up the main window and defines the pieces its combo boxes use. The window loads its XAML,
' then keeps its data context as a typed view model. Two plain classes carry an image, an index
' and a name for display, and language items add a language string. A template selector lets a
' combo box draw its closed selection box differently from its dropdown entries.
Imports System.Runtime.CompilerServices
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports System.Windows.Media.Imaging
Imports System.Xaml
Imports Gravity.Common.Graphics
Imports Gravity.Common.LINQ
Imports Gravity.Common.Options
Imports Gravity.Common.Options.Interfaces
Imports Gravity.IO.Strings
Imports Gravity.Win.Common
Imports Gravity.WPF.Common
Imports Gravity.WPF.Common.Tools
Imports Gravity.WPF.JTFramework
Imports Gravity.WPF.RoutingPreference.MVVM

Namespace Gravity.WPF.RoutingPreference
Partial Public Class MainWindow

#Region "Constructors"

    Public Sub New()
        ' Cet appel est requis par le concepteur.
        Me.InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        vm = DataContext
    End Sub

#End Region 'Constructors

    Public vm As ViewModel
End Class

Public Class UnitsItem

#Region "Properties"

    Public Property Image As BitmapImage

    Public Property Index As Integer

    Public Property Name As String

#End Region 'Properties

End Class

Public Class LanguageItem

#Region "Properties"

    Public Property Image As BitmapImage

    Public Property Index As Integer

    Public Property Lang As String

    Public Property Name As String

#End Region 'Properties

End Class


Public Class ComboBoxItemTemplateSelector : Inherits DataTemplateSelector

    Public Property SelectedItemTemplate As DataTemplate

    Public Property ItemTemplate As DataTemplate

    Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
        Dim isInComboBoxControl As Boolean = False

        Dim objFrameworkElement As FrameworkElement = TryCast(container, FrameworkElement)

        If objFrameworkElement IsNot Nothing Then
            Dim templatedParent As DependencyObject = objFrameworkElement.TemplatedParent

            ' Inside a closed ComboBox, the content presenter's templated parent is the ComboBox
            ' itself, while dropdown entries sit under a ComboBoxItem, so this test tells the two
            ' apart.
            If templatedParent IsNot Nothing AndAlso TypeOf (templatedParent) Is ComboBox Then
                isInComboBoxControl = True
            End If
        End If

        If isInComboBoxControl Then
            Return SelectedItemTemplate
        End If

        ' Containers that are not FrameworkElements, and any other parent, fall back to the
        ' ordinary item template.
        Return ItemTemplate
    End Function

End Class
End Namespace
