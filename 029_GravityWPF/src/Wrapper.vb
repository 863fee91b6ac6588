' Holds Min and Max as dependency properties so a binding can supply range bounds, for instance to
' MinMaxValidationRule. When not set, they default to Double.MinValue and Double.MaxValue, which
' admit every finite number.
Imports System.Windows

Namespace Gravity.WPF
Public Class Wrapper
    Inherits DependencyObject
    ''' <summary>
    ''' Bindings set the registered property directly and bypass these accessors, so logic added
    ''' here would not run for bound values.
    ''' </summary>
    Public Property Max() As Double
        Get
            Return GetValue(MaxProperty)
        End Get
        Set(ByVal value As Double)
            SetValue(MaxProperty, value)
        End Set
    End Property

    Public Shared ReadOnly MaxProperty As DependencyProperty =
        DependencyProperty.Register("Max", GetType(Double), GetType(Wrapper),
        New FrameworkPropertyMetadata(Double.MaxValue))

    Public Property Min() As Double
        Get
            Return GetValue(MinProperty)
        End Get
        Set(ByVal value As Double)
            SetValue(MinProperty, value)
        End Set
    End Property

    Public Shared ReadOnly MinProperty As DependencyProperty =
        DependencyProperty.Register("Min", GetType(Double), GetType(Wrapper),
        New FrameworkPropertyMetadata(Double.MinValue))
End Class
End Namespace
