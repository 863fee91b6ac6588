' Extension helpers for licence key text. FormatKey splits a 12-character key into three groups of
' four, joined by a separator. UnFormatKey removes spaces and hyphens from a 14-character key, so
' a key formatted with the default or "-" separator returns to its 12 characters. NullText puts a
' placeholder in place of missing text.
Option Compare Text
Namespace Gravity.WPF.Licence.Extension
Public Module IdentFormat

    <System.Runtime.CompilerServices.Extension>
    Public Function UnFormatKey(ByVal Key As String) As String
        Dim outputString As String = Key

        Try
            ' Only a 14-character key (12 key characters plus two separators) is stripped; for
            ' example, "ABCD-EFGH-IJKL" becomes "ABCDEFGHIJKL", and any other length is returned
            ' unchanged.
            If Key IsNot Nothing AndAlso Key.Length = 14 Then
                outputString = Key.Replace(" ", "").Replace("-", "").Trim
            End If
        Catch ex As Exception

        End Try

        Return outputString
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function FormatKey(ByVal Key As String, Optional ByVal LitteralChar As String = " ") As String
        Dim outputString As String = Key
        ' A key of any other length is returned as given; for example, "ABCDEFGHIJKL" becomes
        ' "ABCD EFGH IJKL".
        If Key.Length = 12 Then
            Dim First As String = Key.Substring(0, 4)
            Dim Next_ As String = Key.Substring(4, 4)
            Dim Three As String = Key.Substring(8, 4)

            outputString = First & LitteralChar & Next_ & LitteralChar & Three
        End If

        Return outputString
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function NullText(ByVal Text As String, Optional ByVal LitteralChar As String = "-") As String
        Dim outputString As String = Text

        If Text Is Nothing OrElse Text = String.Empty Then
            outputString = LitteralChar
        End If

        Return outputString
    End Function
End Module
End Namespace
