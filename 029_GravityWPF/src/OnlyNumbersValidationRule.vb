' A binding validation rule that accepts text made only of digits and hyphens, and fails anything
' else with a fixed message.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Windows.Controls

Public Class OnlyNumbersValidationRule
    Inherits ValidationRule

    Public Overrides Function Validate(value As Object, cultureInfo As CultureInfo) As ValidationResult
        Dim validationResult = New ValidationResult(True, Nothing)

        ' Hyphens may appear anywhere, so "1-2-3" and "--" both pass. An empty string fails,
        ' because + needs at least one character.
        Dim pattern = "^[0-9-]+$"
        Dim regex = New Regex(pattern)

        ' The value is converted with ToString, so it must not be Nothing.
        If Not regex.IsMatch(value.ToString()) Then
            validationResult = New ValidationResult(False, "Must be only numbers")
        End If

        Return validationResult
    End Function

End Class
