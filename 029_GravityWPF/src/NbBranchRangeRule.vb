' Holds two range validation rules. MinMaxValidationRule reads its bounds from a Wrapper whose Min
' and Max are dependency properties, so a binding can set them. NbBranchRangeRule checks whole
' numbers against its own plain integer Min and Max.
Imports System.Globalization
Imports System.Windows.Controls


Namespace Gravity.WPF
Public Class MinMaxValidationRule
    Inherits ValidationRule
    Public Overloads Overrides Function Validate(ByVal Value As Object,
    ByVal cultureInfo As CultureInfo) As ValidationResult
        Dim d As Double
        ' Non-numeric text is judged out of range.
        ' Wrapper must be set before validation runs. Both bounds are inclusive.
        If Not Double.TryParse(Value.ToString, d) OrElse d < Me.Wrapper.Min OrElse d > Me.Wrapper.Max Then
            ' The message shows the current bounds: Min 1 and Max 10 give "Valeur > 1 <= 10", and
            ' "0" is rejected with it.
            Return New ValidationResult(False,
                String.Format("Valeur > {0} <= {1}",
                    Me.Wrapper.Min, Me.Wrapper.Max))
        Else
            Return ValidationResult.ValidResult
        End If
    End Function

    Private m_Wrapper As Wrapper
    Public Property Wrapper() As Wrapper
        Get
            Return Me.m_Wrapper
        End Get
        Set(ByVal value As Wrapper)
            Me.m_Wrapper = value
        End Set
    End Property
End Class

Public Class NbBranchRangeRule
    Inherits ValidationRule

    Private m_Min As Integer
    Private m_Max As Integer

    Public Property Min() As Integer
        Get
            Return m_Min
        End Get
        Set(ByVal value As Integer)
            m_Min = value
        End Set
    End Property

    Public Property Max() As Integer
        Get
            Return m_Max
        End Get
        Set(ByVal value As Integer)
            m_Max = value
        End Set
    End Property

    Public Overrides Function Validate(ByVal value As Object,
                                       ByVal cultureInfo As CultureInfo) _
                                       As ValidationResult

        Dim result As Integer = Nothing

        Try

            ' Empty text skips parsing and leaves result at 0, so it passes only when Min is 0 or
            ' less and Max is 0 or more.
            If CStr(value).Length > 0 Then

                ' Integer.Parse rejects decimals such as "2.5" and values beyond Integer range;
                ' either exception returns the message plus the exception text.
                result = Integer.Parse(CStr(value))

            End If

        Catch ex As Exception

            Return New ValidationResult(False, Resources.Resources.Rule_EnterNumberBetween + ex.Message)

        End Try

        ' The bounds are inclusive: with Min 2 and Max 8, "8" passes and "9" fails with a message
        ' ending "2 - 8.".
        If result < Min OrElse result > Max Then
            Return New ValidationResult(False,
            Resources.Resources.Rule_CharIllegalOr + CStr(Min) + " - " + CStr(Max) + ".")
        Else
            Return New ValidationResult(True, Nothing)
        End If

    End Function

End Class
End Namespace
