Imports Gravity.WIN.Common.InitFile

Namespace Win.Common
    Public Class IniFileUtilsTests
        <Fact>
        Public Sub ReadsTheAddinVersionKeyOfItsSection()
            Dim FileName As String = Path.GetTempFileName()
            ' The file holds a comment line and an earlier section with its own Version key, and
            ' the wanted key and value are padded with spaces.
            File.WriteAllText(FileName, "; comment" & vbLf & "[Other]" & vbLf & "Version=1" & vbLf & "[ADDINS]" & vbLf & " version = 2025 " & vbLf)
            Dim Ini As New IniFileUtils
            Ini.Load(FileName, False)
            ' The section and key are asked for in a different case than written, and the padded
            ' value is expected back trimmed.
            Assert.Equal("2025", Ini.GetKeyValue("addins", "Version"))
            ' A key missing from its section is expected to give an empty string.
            Assert.Equal(String.Empty, Ini.GetKeyValue("AddIns", "Missing"))
            File.Delete(FileName)
        End Sub
    End Class
End Namespace
