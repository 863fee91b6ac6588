Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls

' This validator allows you to specify a valid range for the inputed value.
Public Class MinMaxValidationRule
    Inherits ValidationRule

    'the wrapper class makes working with bindings easier
    Private m_Wrapper As Wrapper

    ''' <summary>
    ''' ValidationRule is not a DependencyObject, so its own properties cannot be binding
    ''' targets. That is why Min and Max live on this object instead.
    ''' </summary>
    Public Property Wrapper() As Wrapper
        Get
            Return m_Wrapper
        End Get
        Set(value As Wrapper)
            m_Wrapper = value
        End Set
    End Property
    Public Overrides Function Validate(ByVal Value As Object, ByVal cultureInfo As CultureInfo) As ValidationResult
        Dim inputedValue As Double

        ' Non-numeric text is judged out of range. The parse uses the current culture, not
        ' cultureInfo.
        ' Both bounds are inclusive. For example, with Min 0 and Max 360, the value 360 passes
        ' and 360.5 fails.
        If Not Double.TryParse(Value.ToString(), inputedValue) OrElse inputedValue < Wrapper.Min OrElse inputedValue > Wrapper.Max Then
            Return New ValidationResult(False, String.Format("Valeur > {0} <= {1}", Wrapper.Min, Wrapper.Max))
        Else
            Return ValidationResult.ValidResult
        End If
    End Function
End Class
Public Class Wrapper
    Inherits DependencyObject


    ''' <summary>
    ''' The defaults are the widest Double values, so an unset bound never rejects anything.
    ''' </summary>
    Public Shared ReadOnly MaxProperty As DependencyProperty = _
        DependencyProperty.Register("Max", _
                                    GetType(Double), _
                    GetType(Wrapper), _
                                    New FrameworkPropertyMetadata(Double.MaxValue))

    Public Shared ReadOnly MinProperty As DependencyProperty = _
        DependencyProperty.Register("Min", _
                                    GetType(Double), _
                    GetType(Wrapper), _
                                    New FrameworkPropertyMetadata(Double.MinValue))

    Public Property Max() As Double
        Get
            Return CType(Me.GetValue(MaxProperty), Double)
        End Get
        Set(value As Double)
            Me.SetValue(MaxProperty, value)
        End Set
    End Property

    Public Property Min() As Double
        Get
            Return CType(Me.GetValue(MinProperty), Double)
        End Get
        Set(value As Double)
            Me.SetValue(MinProperty, value)
        End Set
    End Property

End Class
