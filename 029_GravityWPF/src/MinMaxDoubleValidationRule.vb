' Checks that text is a double within an inclusive Min to Max range. The checks run in this order:
' emptiness, trailing decimal separator, parsing, range. The first failure returns a resource
' message.
Imports System.Globalization
Imports System.Windows.Controls

Namespace Gravity.WPF
Public Class MinMaxDoubleValidationRule
    Inherits ValidationRule

    ''' <summary>
    ''' Both bounds default to 0, so until they are set only 0 passes.
    ''' </summary>
    Private _Min As Double
    Private _Max As Double

    Public Property Min() As Double
        Get
            Return _Min

        End Get

        Set(ByVal value As Double)
            _Min = value

        End Set

    End Property

    Public Property Max() As Double
        Get
            Return _Max

        End Get

        Set(ByVal value As Double)
            _Max = value

        End Set

    End Property

    Public Overloads Overrides Function Validate(ByVal value As Object,
                                                  ByVal cultureInfo As  _
                                                  System.Globalization.  _
                                                  CultureInfo) _
                                                  As ValidationResult

        Dim result As Double = Nothing

        Dim StringResult As String = If(value Is Nothing, String.Empty, value.ToString)

        If value Is Nothing OrElse String.IsNullOrWhiteSpace(value.ToString()) Then

            Return New ValidationResult(False, Resources.Resources.Cls_Validation_Rule_Msg_EmptyValue)

        End If

        ' Text ending in a comma or period, such as "12." typed partway, is rejected before it is
        ' parsed.
        If (StringResult.EndsWith(",")) OrElse (StringResult.EndsWith(".")) Then

            Return New ValidationResult(False, Resources.Resources.Cls_Validation_Rule_Msg_EnterNumber)

        End If

        Try

            If value IsNot Nothing AndAlso value.ToString().Length > 0 Then

                ' Double.Parse uses the current culture, not the cultureInfo argument. If parsing
                ' fails, the exception message is appended to the illegal-character text.
                result = Double.Parse(value.ToString())

            End If

        Catch ex As Exception

            Return New ValidationResult(False, Resources.Resources.Cls_Validation_Rule_Msg_IllegalCharacter + ex.Message)

        End Try

        ' The bounds are inclusive: with Min 0 and Max 90, "90" passes and "90.5" fails.
        If result < Min OrElse result > Max Then
            Return New ValidationResult(False, Resources.Resources.Cls_Validation_Rule_Msg_EnterNumber_Between)
        Else
            Return ValidationResult.ValidResult
        End If

    End Function

End Class
End Namespace
