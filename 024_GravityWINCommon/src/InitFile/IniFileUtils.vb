Namespace InitFile
    ''' <summary>
    ''' Reads an .ini file ([Section] lines, then Key=Value lines; lines starting with ; or # are
    ''' comments). Section and key names are matched without regard to case.
    ''' </summary>
    Public Class IniFileUtils

        Private ReadOnly m_Sections As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)

        ''' <summary>Reads the file; with Append False what was read before is dropped first.</summary>
        Public Sub Load(ByVal FileName As String, ByVal Append As Boolean)
            If Not Append Then m_Sections.Clear()
            Dim Section As Dictionary(Of String, String) = Nothing
            For Each RawLine As String In IO.File.ReadAllLines(FileName)
                Dim Line As String = RawLine.Trim()
                If Line.Length = 0 OrElse Line.StartsWith(";") OrElse Line.StartsWith("#") Then Continue For
                If Line.StartsWith("[") AndAlso Line.EndsWith("]") Then
                    Dim Name As String = Line.Substring(1, Line.Length - 2).Trim()
                    If Not m_Sections.TryGetValue(Name, Section) Then
                        Section = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                        m_Sections.Add(Name, Section)
                    End If
                ElseIf Section IsNot Nothing Then
                    Dim Pos As Integer = Line.IndexOf("="c)
                    If Pos > 0 Then Section(Line.Substring(0, Pos).Trim()) = Line.Substring(Pos + 1).Trim()
                End If
            Next
        End Sub

        ''' <summary>The value of the key in the section, or an empty string when either is missing.</summary>
        Public Function GetKeyValue(ByVal SectionName As String, ByVal KeyName As String) As String
            Dim Section As Dictionary(Of String, String) = Nothing
            Dim Value As String = Nothing
            If m_Sections.TryGetValue(SectionName, Section) AndAlso Section.TryGetValue(KeyName, Value) Then Return Value
            Return String.Empty
        End Function

    End Class
End Namespace
