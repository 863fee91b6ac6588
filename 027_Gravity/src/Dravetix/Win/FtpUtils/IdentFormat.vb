' Trims an ident key down to its first two fields.
Namespace Dravetix.Win.FtpUtils
Namespace Extension
Public Module IdentFormat

    ' 01-EL-25-70-06-09-75
    ' tronque le N° de série
    ' 01-EL-25-70-06
    ' 01EL25 -- 700609
    Public Function FormatKey(ByVal sKey As String, Optional ByVal Sep As String = "-") As String
        ' Finds the second separator: for "01-EL-25" it is at position 6, so the key is cut to
        ' "01-EL" and ends as "01-EL-".
        Dim iPos As Integer = InStr(InStr(sKey, Sep) + 1, sKey, Sep)
        Dim sValue As String = Left(sKey, If(iPos > 0, iPos - 1, Len(sKey)))
        If Not sValue.EndsWith(Sep) Then sValue += Sep
        Return sValue
    End Function

End Module
End Namespace
End Namespace
