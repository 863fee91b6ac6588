Imports System.Drawing
Imports System.Text
Imports Gravity.Win.OleStorage.StructuredStorage

Namespace OleStorage
    ''' <summary>
    ''' Builds compound files with OpenMcdf and reads them back through Storage.
    ''' </summary>
    Public Class StorageTests

        ''' <summary>A compound file with a BasicFileInfo stream (binary header + UTF-16 text) and a RevitPreview4.0 stream (header + PNG).</summary>
        Private Shared Function MakeRevitFile(header As Byte(), info As String, Optional picture As Bitmap = Nothing) As String
            ' GetTempFileName gives a unique path. Each test deletes the file at its end.
            Dim FileName As String = Path.GetTempFileName()
            Using root = OpenMcdf.RootStorage.Create(FileName)
                Using s = root.CreateStream("BasicFileInfo")
                    s.Write(header, 0, header.Length)
                    ' Encoding.Unicode writes UTF-16 little-endian, placed right after the header
                    ' bytes.
                    Dim text = Encoding.Unicode.GetBytes(info)
                    s.Write(text, 0, text.Length)
                End Using
                If picture IsNot Nothing Then
                    Using s = root.CreateStream("RevitPreview4.0"), ms As New MemoryStream()
                        ' Seven bytes come before the PNG data, so the preview must be found past
                        ' them, not at the start of the stream.
                        ms.Write(New Byte() {1, 2, 3, 0, 0, 0, &H89}, 0, 7)
                        picture.Save(ms, Imaging.ImageFormat.Png)
                        Dim data = ms.ToArray()
                        s.Write(data, 0, data.Length)
                    End Using
                End If
            End Using
            Return FileName
        End Function

        <Fact>
        Public Sub ReadsTheFormatYearAuthorAndPreviewOfARevitFile()
            Dim picture As New Bitmap(3, 2)
            picture.SetPixel(2, 1, Color.Red)
            ' A header of odd length puts the UTF-16 text on an odd offset.
            Dim FileName = MakeRevitFile({0, 0, 0, 0, 1}, "Worksharing: Not enabled" & vbCrLf & "Format: 2024" & vbCrLf & "Build: 20230308_1635(x64)" & vbCrLf & "Author: Autodesk Revit" & vbCrLf, picture)
            Dim storage As New Storage(FileName)
            Assert.True(storage.IsInitialized)
            Assert.Equal("2024", storage.BasicInfo.Format)
            Assert.Equal("Autodesk Revit", storage.BasicInfo.Author)
            ' ToString keeps lines that have no property of their own, such as Build.
            Assert.Contains("Build: 20230308_1635(x64)", storage.BasicInfo.ToString())
            ' The preview decodes to the same 3 by 2 size, with the red pixel still at (2, 1).
            Dim preview As Bitmap = storage.ThumbnailImage.GetPreviewAsImage()
            Assert.Equal(New Size(3, 2), preview.Size)
            Assert.Equal(Color.Red.ToArgb(), preview.GetPixel(2, 1).ToArgb())
            File.Delete(FileName)
        End Sub

        <Fact>
        Public Sub TakesTheYearFromTheBuildOfAnOlderFileWithoutFormatField()
            ' There is no Format line, so 2017 comes from the Revit Build line. No preview stream
            ' is written, so GetPreviewAsImage returns Nothing.
            Dim FileName = MakeRevitFile({0, 0, 0, 0}, "Worksharing: Not enabled" & vbCrLf & "Revit Build: Autodesk Revit 2017 (Build: 20160130_1515(x64))" & vbCrLf)
            Dim storage As New Storage(FileName)
            Assert.True(storage.IsInitialized)
            Assert.Equal("2017", storage.BasicInfo.Format)
            Assert.Null(storage.ThumbnailImage.GetPreviewAsImage())
            File.Delete(FileName)
        End Sub

        <Fact>
        Public Sub APlainTextFileOrAMissingFileIsNotInitialized()
            Dim FileName As String = Path.GetTempFileName()
            ' Plain text is not a compound file, so Storage stays uninitialized even though the
            ' text holds a Format line. After the delete, the missing path fails the same way.
            File.WriteAllText(FileName, "Format: 2024")
            Assert.False(New Storage(FileName).IsInitialized)
            File.Delete(FileName)
            Assert.False(New Storage(FileName).IsInitialized)
        End Sub

    End Class
End Namespace
