' Button subclass that carries a bindable Boolean IsMenuExpanded flag and takes its default style
' from its own type rather than Button's.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls

Namespace Controls
    Public Class MenuExpansionButton
        Inherits Button

        ''' <summary>
        ''' Registered without a default value, so the flag reads False until set, and no change
        ''' callback runs.
        ''' </summary>
        Public Shared ReadOnly IsMenuExpandedProperty As DependencyProperty =
            DependencyProperty.Register(
            "IsMenuExpanded",
            GetType(Boolean),
            GetType(MenuExpansionButton),
            New FrameworkPropertyMetadata())

        <Description("Indique si le menu est développé ou non."), Category("Behavior")>
        Public Property IsMenuExpanded As Boolean
            Get
                Return GetValue(IsMenuExpandedProperty)
            End Get
            Set(value As Boolean)
                SetValue(IsMenuExpandedProperty, value)
            End Set
        End Property

        Shared Sub New()
            ' WPF now looks up the theme style keyed to this type, not Button's.
            DefaultStyleKeyProperty.OverrideMetadata(GetType(MenuExpansionButton), New FrameworkPropertyMetadata(GetType(MenuExpansionButton)))
        End Sub
    End Class
End Namespace
