' Builds a one-line header from a multi-binding: a list name, an optional extra label, a count
' and, when the fourth binding resolves, a French "selected" suffix. Option Compare Text makes
' string comparisons in this file, such as the empty-string test, case-insensitive.
Option Compare Text

Imports System.Windows
Imports System.Windows.Data
Imports System.Globalization

Namespace Converters
    Public Class SelectedDataItemsConverter
        Implements IMultiValueConverter


        ''' <summary>
        ''' Convert value.
        ''' </summary>
        ''' <param name="Values">The values.</param>
        ''' <param name="targetType">Type of the target.</param>
        ''' <param name="parameter">The parameter.</param>
        ''' <param name="culture">The culture.</param>
        ''' <returns>A converted value.</returns>
        ''' 
        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert

            ' values must hold at least four entries, values(0) must not be Nothing, and values(2)
            ' must convert with CInt, otherwise the converter throws.
            Dim ListName As String = values(0).ToString
            Dim ListCount As String = String.Empty
            If values(1) IsNot Nothing Then
                ListCount = values(1).ToString
            End If
            Dim SelectedItemsCount As Integer = CInt(values(2))
            Dim strSelected As String = String.Empty
            ' Only whether values(3) resolved is checked, never its content; the suffix repeats
            ' the values(2) count and uses the singular form for exactly 1.
            If values(3) IsNot DependencyProperty.UnsetValue Then
                If CInt(values(2)) = 1 Then
                    strSelected = " - (" & values(2).ToString & " Sélectionné)"
                Else
                    strSelected = " - (" & values(2).ToString & " Sélectionnés)"
                End If
            End If

            Dim FullString As String
            ' Example: name "Items", label "12", values(2) = 3, values(3) bound gives "Items 12 -
            ' (3) - (3 Sélectionnés)"; with values(1) Nothing it gives "Items - (3) - (3
            ' Sélectionnés)".
            If ListCount = String.Empty Then
                FullString = ListName & " - (" & SelectedItemsCount.ToString & ")" & strSelected
            Else
                FullString = ListName & " " & ListCount & " - (" & SelectedItemsCount.ToString & ")" & strSelected
            End If
            Return FullString
        End Function

        ''' <summary>
        ''' ConvertBack is not supported.
        ''' </summary>
        ''' <param name="value">The value.</param>
        ''' <param name="targetTypes">The target types.</param>
        ''' <param name="parameter">The parameter.</param>
        ''' <param name="culture">The culture.</param>
        ''' <returns>We will raise NotImplementedException.</returns>
        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack

            Throw New NotImplementedException()
        End Function

    End Class
End Namespace
