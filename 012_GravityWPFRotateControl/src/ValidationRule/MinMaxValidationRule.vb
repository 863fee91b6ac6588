' Validation rule that accepts input only when it parses as a number within the inclusive Min and
' Max of its Wrapper.
Imports System.Globalization
Imports System.Windows.Controls

Namespace ValidationRule
Public Class MinMaxValidationRule
    Inherits Windows.Controls.ValidationRule

    Sub New()
    End Sub

    Private m_Wrapper As Wrapper
    ''' <summary>
    ''' Must be set before validation runs; its bounds are read on each call, so changing them
    ''' affects the next check.
    ''' </summary>
    Public Property Wrapper() As Wrapper
        Get
            Return m_Wrapper
        End Get
        Set(ByVal value As Wrapper)
            m_Wrapper = value
        End Set
    End Property

    Public Overrides Function Validate(ByVal Value As Object, ByVal cultureInfo As System.Globalization.CultureInfo) As System.Windows.Controls.ValidationResult
        Dim dbl As Double
        ' Unparsable text is judged out of range.
        If Not Double.TryParse(Value.ToString, dbl) OrElse dbl < Wrapper.Min OrElse dbl > Wrapper.Max Then
            ' With Min -360 and Max 360, "360" passes and "360.5" fails.
            Return New ValidationResult(False, String.Format("Valeur > {0} <= {1}", Wrapper.Min, Wrapper.Max))
        Else
            Return Windows.Controls.ValidationResult.ValidResult
        End If
    End Function
End Class
End Namespace
