Imports System.Windows

Namespace ValidationRule
''' <summary>
''' A ValidationRule is not a DependencyObject, so its bounds live here to be bindable.
''' </summary>
Public Class Wrapper
    Inherits DependencyObject

    '++ Max +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Shared ReadOnly MaxProperty As DependencyProperty = _
  DependencyProperty.Register("Max", GetType(Double), GetType(Wrapper), New FrameworkPropertyMetadata(Double.MaxValue))

    ''' <summary>
    ''' With the registered default of Double.MaxValue, an unset Max leaves the range open at the
    ''' top.
    ''' </summary>
    Public Property Max() As Double
        Get
            ' GetValue returns Object; CDbl unboxes it, which holds because the property was
            ' registered as Double.
            Return CDbl(Me.GetValue(MaxProperty))
        End Get
        Set(ByVal value As Double)
            Me.SetValue(MaxProperty, value)
        End Set
    End Property

    '++ Min +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Shared ReadOnly MinProperty As DependencyProperty = _
  DependencyProperty.Register("Min", GetType(Double), GetType(Wrapper), New FrameworkPropertyMetadata(Double.MinValue))

    ''' <summary>
    ''' The default is Double.MinValue, the most negative Double, so an unset Min leaves the range
    ''' open at the bottom.
    ''' </summary>
    Public Property Min() As Double
        Get
            Return CDbl(Me.GetValue(MinProperty))
        End Get
        Set(ByVal value As Double)
            ' Writes go through SetValue so that bound values and change notification flow through
            ' the property system.
            Me.SetValue(MinProperty, value)
        End Set
    End Property

End Class
End Namespace
