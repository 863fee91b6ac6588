' An extension that reports whether a string parses as a 32-bit Integer through Integer.TryParse.
Imports System.Runtime.CompilerServices

Public Module StringExtensions
    <Extension()>
    Public Function IsNumeric(ByVal input As String) As Boolean
        Dim result As Integer
        Return Integer.TryParse(input, result)
    End Function
End Module
