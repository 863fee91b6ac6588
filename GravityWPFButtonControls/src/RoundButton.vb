Imports System.Windows.Data

''' <summary>
''' A button drawn as a rounded border around its content. CornerRadius sets the rounding; the
''' background lightens under the mouse and darkens while pressed.
''' </summary>
Public Class RoundButton
    Inherits Button

    ''' <summary>
    ''' The default rounding is 8 on all four corners.
    ''' </summary>
    Public Shared ReadOnly CornerRadiusProperty As DependencyProperty =
        DependencyProperty.Register("CornerRadius", GetType(CornerRadius), GetType(RoundButton), New FrameworkPropertyMetadata(New CornerRadius(8)))

    Public Property CornerRadius As CornerRadius
        Get
            Return CType(GetValue(CornerRadiusProperty), CornerRadius)
        End Get
        Set(value As CornerRadius)
            SetValue(CornerRadiusProperty, value)
        End Set
    End Property

    Public Sub New()
        Padding = New Thickness(8, 2, 8, 2)
        Background = New SolidColorBrush(Color.FromRgb(&HE8, &HE8, &HE8))
        BorderBrush = Brushes.Gray
        BorderThickness = New Thickness(1)
        ' The template is set as a local value on each instance, so it takes precedence over a
        ' Template given by a style.
        Template = BuildTemplate()
    End Sub

    Private Shared Function BuildTemplate() As ControlTemplate
        Dim Chrome As New FrameworkElementFactory(GetType(Border), "Chrome")
        ' Binds the border's rounding to this button's own CornerRadius, so changing the property
        ' redraws the corners.
        Chrome.SetBinding(Border.CornerRadiusProperty, New Binding("CornerRadius") With {.RelativeSource = RelativeSource.TemplatedParent})
        Chrome.SetValue(Border.BackgroundProperty, New TemplateBindingExtension(BackgroundProperty))
        Chrome.SetValue(Border.BorderBrushProperty, New TemplateBindingExtension(BorderBrushProperty))
        Chrome.SetValue(Border.BorderThicknessProperty, New TemplateBindingExtension(BorderThicknessProperty))
        Chrome.SetValue(Border.PaddingProperty, New TemplateBindingExtension(PaddingProperty))

        Dim Presenter As New FrameworkElementFactory(GetType(ContentPresenter))
        ' The content's placement follows the button's HorizontalContentAlignment and
        ' VerticalContentAlignment.
        Presenter.SetValue(HorizontalAlignmentProperty, New TemplateBindingExtension(HorizontalContentAlignmentProperty))
        Presenter.SetValue(VerticalAlignmentProperty, New TemplateBindingExtension(VerticalContentAlignmentProperty))
        Chrome.AppendChild(Presenter)

        Dim Template As New ControlTemplate(GetType(RoundButton)) With {.VisualTree = Chrome}
        Dim Over As New Trigger With {.Property = IsMouseOverProperty, .Value = True}
        ' The setter targets the border named "Chrome", so the hover colour replaces only the
        ' template-bound background. The button's own Background is left unchanged and shows again
        ' once the mouse leaves.
        Over.Setters.Add(New Setter(Border.BackgroundProperty, New SolidColorBrush(Color.FromRgb(&HD4, &HE6, &HF8)), "Chrome"))
        Template.Triggers.Add(Over)
        Dim Pressed As New Trigger With {.Property = IsPressedProperty, .Value = True}
        ' Both triggers are true while the button is pressed under the mouse. Pressed is added
        ' later, so its colour wins.
        Pressed.Setters.Add(New Setter(Border.BackgroundProperty, New SolidColorBrush(Color.FromRgb(&HB0, &HCC, &HEA)), "Chrome"))
        Template.Triggers.Add(Pressed)
        Dim Disabled As New Trigger With {.Property = IsEnabledProperty, .Value = False}
        ' This setter has no target name, so it dims the whole button to half opacity.
        Disabled.Setters.Add(New Setter(OpacityProperty, 0.5))
        Template.Triggers.Add(Disabled)
        Return Template
    End Function

End Class
