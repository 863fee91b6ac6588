' Converts twelve-character keys between a grouped form and a bare form, and substitutes a
' placeholder for empty text. Option Compare Text makes the module's string comparisons
' case-insensitive.
Option Compare Text

Imports Gravity.Win.FtpUtils

Namespace Gravity.Win.FtpUtils.Extension
Public Module IdentFormat

    Public Function UnFormatKey(Key As String) As String
        Dim valKey As String = Key
        Try
            ' Only a 14-character key is stripped: twelve characters plus two single-character
            ' separators. So "ABCD-EFGH-IJKL" becomes "ABCDEFGHIJKL", and a key of any other
            ' length is returned as given.
            If IsNothing(Key) = False AndAlso Key.Length = 14 Then
                valKey = Key.Replace(" ", "").Replace("-", "").Trim
            End If
        Catch ex As Exception
        End Try


        Return valKey
    End Function

    Public Function FormatKey(Key As String, Optional LitteralChar As String = " ") As String
        Dim FKey As String = Key
        If Key.Length = 12 Then
            Dim _newKey12 As String = Key.Substring(0, 4)
            Dim _newKey34 As String = Key.Substring(4, 4)
            Dim _newKey56 As String = Key.Substring(8, 4)
            FKey = _newKey12 & LitteralChar & _newKey34 & LitteralChar & _newKey56

        End If
        Return FKey
    End Function

    ''' <summary>
    ''' Mise en forme d'un un text "Null" --> "-"
    ''' </summary>
    Public Function NullText(Text As String, Optional LitteralChar As String = "-") As String
        Dim resultText As String = Text
        If Text Is Nothing OrElse Text = String.Empty Then
            resultText = LitteralChar
        End If
        Return resultText
    End Function


End Module

End Namespace
