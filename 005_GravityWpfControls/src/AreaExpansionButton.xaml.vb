' Defines a button that holds whether an area is expanded and in which direction it grows, stored
' as WPF dependency properties so templates, triggers and bindings can read and set them. The CLR
' properties only forward to GetValue and SetValue.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Public Class AreaExpansionButton
    Inherits Button

    Public Shared ReadOnly IsAreaExpandedProperty As DependencyProperty = DependencyProperty.Register(NameOf(AreaExpansionButton.IsAreaExpanded), GetType(Boolean), GetType(AreaExpansionButton), New FrameworkPropertyMetadata())
    Public Shared ReadOnly ExtendedToProperty As DependencyProperty = DependencyProperty.Register(NameOf(AreaExpansionButton.IsExtendedTo), GetType(ExtendedTo), GetType(AreaExpansionButton), New FrameworkPropertyMetadata())

    Public Enum ExtendedTo
        FromLeftToRigth
        FromRigthToLeft
    End Enum

    Shared Sub New()
        ' Points the default style key at this type, so WPF looks up a theme style for this button
        ' rather than keeping Button's own.
        DefaultStyleKeyProperty.OverrideMetadata(GetType(AreaExpansionButton), New FrameworkPropertyMetadata(GetType(AreaExpansionButton)))
    End Sub

    <Category("Behavior")> <Description("Indique si la Zone est développé ou non.")> Public Property IsAreaExpanded As Boolean
        Get
            Return GetValue(IsAreaExpandedProperty)
        End Get
        Set(value As Boolean)
            SetValue(IsAreaExpandedProperty, value)
        End Set
    End Property

    <Category("Behavior")> <Description("Indique si la Zone est étendue de Gauche à Droite ou de Droite à Gauche.")> Public Property IsExtendedTo As ExtendedTo
        Get
            Return GetValue(ExtendedToProperty)
        End Get
        Set(value As ExtendedTo)
            ' Bindings and styles call SetValue directly, so any logic added to these setters
            ' would be skipped for them.
            SetValue(ExtendedToProperty, value)
        End Set
    End Property
End Class
