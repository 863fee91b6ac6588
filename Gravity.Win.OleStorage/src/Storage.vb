Imports System.Text.RegularExpressions

Namespace StructuredStorage

    ''' <summary>
    ''' A Revit file (.rfa, .rvt, .rte) read as an OLE compound file: its "BasicFileInfo" stream
    ''' (format year, author) and its "RevitPreview4.0" stream (preview picture). The file is read
    ''' once in the constructor and closed again; a missing file or a file that is no compound file
    ''' leaves IsInitialized False.
    ''' </summary>
    Public Class Storage

        Public ReadOnly Property IsInitialized As Boolean
        Public ReadOnly Property BasicInfo As BasicFileInfo
        Public ReadOnly Property ThumbnailImage As PreviewImage

        Public Sub New(FileName As String)
            Dim infoData As Byte() = Nothing
            Dim previewData As Byte() = Nothing
            Try
                Using root = OpenMcdf.RootStorage.OpenRead(FileName)
                    infoData = ReadStream(root, "BasicFileInfo")
                    previewData = ReadStream(root, "RevitPreview4.0")
                End Using
                IsInitialized = True
            Catch ex As Exception
                IsInitialized = False
            End Try
            BasicInfo = New BasicFileInfo(infoData)
            ThumbnailImage = New PreviewImage(previewData)
        End Sub

        ''' <summary>The bytes of a stream of the root storage, or Nothing where it has none.</summary>
        Private Shared Function ReadStream(root As OpenMcdf.RootStorage, name As String) As Byte()
            Dim stream As OpenMcdf.CfbStream = Nothing
            If Not root.TryOpenStream(name, stream) Then Return Nothing
            Using stream
                Using ms As New MemoryStream()
                    stream.CopyTo(ms)
                    Return ms.ToArray()
                End Using
            End Using
        End Function

    End Class

    ''' <summary>
    ''' The "BasicFileInfo" stream: a binary header followed by UTF-16 text of "Key: value" lines
    ''' ("Format: 2019", "Build: ...", "Author: ..."). Older files give the year only in the build
    ''' text ("Autodesk Revit 2017 (Build: ...)").
    ''' </summary>
    Public Class BasicFileInfo

        Private ReadOnly m_Text As String = ""

        ''' <summary>The format year, e.g. "2024"; empty where the stream names none.</summary>
        Public ReadOnly Property Format As String = ""
        ''' <summary>The "Author" field; empty where the stream has none.</summary>
        Public ReadOnly Property Author As String = ""

        Friend Sub New(data As Byte())
            If data Is Nothing OrElse data.Length = 0 Then Exit Sub
            ' The header before the text may have an odd length: try both alignments of UTF-16.
            For Each offset In {0, 1}
                If offset >= data.Length Then Exit For
                Dim text = System.Text.Encoding.Unicode.GetString(data, offset, data.Length - offset).Replace(ChrW(0), "")
                Dim year = FindYear(text)
                If offset = 0 OrElse year <> "" Then
                    m_Text = text
                    Format = year
                    Author = FindField(text, "Author")
                End If
                If year <> "" Then Exit For
            Next
        End Sub

        Private Shared Function FindField(text As String, key As String) As String
            Dim m = Regex.Match(text, "(?m)^[^\S\r\n]*" & key & ":[^\S\r\n]*([^\r\n]*)")
            Return If(m.Success, m.Groups(1).Value.Trim(), "")
        End Function

        Private Shared Function FindYear(text As String) As String
            Dim m = Regex.Match(text, "Format:\s*(\d{4})")
            If Not m.Success Then m = Regex.Match(text, "Autodesk Revit\D{0,40}?(\d{4})")
            Return If(m.Success, m.Groups(1).Value, "")
        End Function

        ''' <summary>The text of the stream.</summary>
        Public Overrides Function ToString() As String
            Return m_Text
        End Function

    End Class

    ''' <summary>The "RevitPreview4.0" stream: a header followed by a PNG picture.</summary>
    Public Class PreviewImage

        Private Shared ReadOnly PngSignature As Byte() = {&H89, &H50, &H4E, &H47, &HD, &HA, &H1A, &HA}
        Private ReadOnly m_Data As Byte()

        Friend Sub New(data As Byte())
            m_Data = data
        End Sub

        ''' <summary>The preview picture, or Nothing where the stream holds no PNG.</summary>
        Public Function GetPreviewAsImage() As Bitmap
            If m_Data Is Nothing Then Return Nothing
            For i = 0 To m_Data.Length - PngSignature.Length
                Dim j = 0
                While j < PngSignature.Length AndAlso m_Data(i + j) = PngSignature(j)
                    j += 1
                End While
                If j = PngSignature.Length Then
                    Using ms As New MemoryStream(m_Data, i, m_Data.Length - i)
                        Using img = Image.FromStream(ms)
                            ' A copy, so the picture does not depend on the stream.
                            Return New Bitmap(img)
                        End Using
                    End Using
                End If
            Next
            Return Nothing
        End Function

    End Class

End Namespace
