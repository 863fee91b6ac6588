' Converts images between GDI+ bitmaps and WPF image sources and makes grayscale copies. A bitmap
' reaches WPF in one of two ways: as PNG bytes in a memory stream read by a BitmapImage, or
' through a GDI bitmap handle that the DeleteObject import at the end frees afterwards. Grayscale
' comes either from drawing through a GDI+ color matrix or from rewriting raw 32-bit BGRA bytes,
' and the two use different channel weights.
Imports System.Runtime.InteropServices
Imports System.Windows.Media.Imaging
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows
Imports System.Windows.Media
Imports System.IO


Namespace Gravity.WPF.ImageExtention
Friend Module ImageExtension

    ''' <summary>
    ''' Encodes to BMP in memory, loads that with GDI+, then copies it into a second Bitmap. GDI+
    ''' needs the source stream for the whole life of a Bitmap built from it, and the copy lets the
    ''' stream be disposed.
    ''' </summary>
    Private Function ToBitmap(ByVal Source As BitmapImage) As Bitmap

        Using bmpstream As New IO.MemoryStream()

            Dim encoder As BmpBitmapEncoder = New BmpBitmapEncoder()
            encoder.Frames.Add(BitmapFrame.Create(Source))
            encoder.Save(bmpstream)

            Using result As New System.Drawing.Bitmap(bmpstream)
                Return New System.Drawing.Bitmap(result)
            End Using

        End Using

    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function ToBitmapImage(ByVal sBitmap As Bitmap) As BitmapImage

        ' A null bitmap returns this empty, uninitialized BitmapImage, not Nothing.
        Dim sBitmapImage As BitmapImage = New BitmapImage

        If sBitmap Is Nothing = False Then

            Using ms = New IO.MemoryStream()
                sBitmap.Save(ms, ImageFormat.Png)
                ms.Position = 0
                sBitmapImage.BeginInit()
                sBitmapImage.StreamSource = ms
                ' OnLoad decodes the whole stream during EndInit, so the stream can be disposed
                ' when the Using ends. Freeze makes the image immutable and usable from other
                ' threads.
                sBitmapImage.CacheOption = BitmapCacheOption.OnLoad
                sBitmapImage.EndInit()
                sBitmapImage.Freeze()

            End Using

        End If

        Return sBitmapImage

    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function ToBitmapImage(ByVal sImage As System.Drawing.Image) As BitmapImage

        Dim ms As New MemoryStream
        Dim sBitmapImage As BitmapImage = New BitmapImage

        If sImage Is Nothing = True Then

            ' Unlike the Bitmap overload, a null argument is replaced by the Smile resource
            ' instead of returning an empty image.
            sImage = Resources.Resources.Smile

        End If

        sImage.Save(ms, ImageFormat.Png)
        ms.Position = 0
        sBitmapImage.BeginInit()
        sBitmapImage.StreamSource = ms
        ' This overload uses the default cache option and no Freeze: the stream stays the
        ' StreamSource, is not disposed, and the image belongs to the thread that created it.
        sBitmapImage.EndInit()

        Return sBitmapImage

    End Function

    ' For System.Windows.Controls.Image
    <System.Runtime.CompilerServices.Extension()>
    Public Function ToImageSource(ByVal Source As Bitmap) As ImageSource

        ' CreateBitmapSourceFromHBitmap copies the pixels, so the handle that GetHbitmap made can
        ' be deleted in Finally even if the conversion throws. Without DeleteObject, each call
        ' would keep one GDI handle.
        Dim Handle As IntPtr = Source.GetHbitmap
        Try
            Return System.Windows.Interop.Imaging.CreateBitmapSourceFromHBitmap(Handle, Nothing, Int32Rect.Empty, BitmapSizeOptions.FromEmptyOptions())
        Finally
            DeleteObject(Handle)
        End Try

    End Function

    Public Function ToGrayedImage(ByVal Source As Bitmap) As Bitmap

        ' Each row weights one input channel and each column is one output channel, so every
        ' output R, G and B equals 0.3 R + 0.59 G + 0.11 B, and alpha passes through unchanged.
        ' Pure red becomes gray 76.5 before rounding.
        Dim gm = New ColorMatrix(New Single()() _
                {
                    New Single() {0.3F, 0.3F, 0.3F, 0.0F, 0.0F},
                    New Single() {0.59F, 0.59F, 0.59F, 0.0F, 0.0F},
                    New Single() {0.11F, 0.11F, 0.11F, 0.0F, 0.0F},
                    New Single() {0.0F, 0.0F, 0.0F, 1.0F, 0.0F},
                    New Single() {0.0F, 0.0F, 0.0F, 0.0F, 1.0F}
                }
                )

        Dim Result = New Bitmap(Source.Width, Source.Height)
        Using attributes = New ImageAttributes()

        attributes.SetColorMatrix(gm)

        Using g = Graphics.FromImage(Result)

            ' Source is drawn onto a new bitmap through the matrix, so Source is left unchanged.
            g.DrawImage(Source,
                        New Rectangle(0, 0,
                                      Result.Width,
                                      Result.Height),
                        0, 0,
                        Result.Width,
                        Result.Height,
                        GraphicsUnit.Pixel,
                        attributes)

        End Using

        End Using

        Return Result
    End Function

    Public Function ToGrayedSource(ByVal Source As BitmapSource) As BitmapSource

        ' Converting to Bgra32 guarantees four bytes per pixel in blue, green, red, alpha order,
        ' which the step-4 loop and the fixed offsets rely on.
        If Source.Format <> PixelFormats.Bgra32 Then
            Source = New FormatConvertedBitmap(Source, PixelFormats.Bgra32, Nothing, 0)
        End If

        ' Get stride and allocate buffer.
        Dim RawStride = (Source.PixelWidth * Source.Format.BitsPerPixel + 7) \ 8
        ' At 32 bits per pixel, a 10-pixel-wide image has (320 + 7) \ 8 = 40 bytes per row.
        Dim RawImage As Byte() = New Byte(RawStride * Source.PixelHeight - 1) {}

        ' Extract pixel data.
        Source.CopyPixels(RawImage, RawStride, 0)


        ' Cannot just re-cast to Color. Definitely NOT 100% correct.
        For Index As Integer = 0 To RawImage.Length - 1 Step 4

            Dim b = RawImage(Index + 0)
            Dim g = RawImage(Index + 1)
            Dim r = RawImage(Index + 2)

            ' Calculate luma of sample -- values from YUV,
            ' not sure about gamma, but it works for me.
            Dim l As Byte = 0.2126 * r + 0.7152 * g + 0.0722 * b

            ' The weights sum to 1.0, so l stays between 0 and 255, and the implicit conversion to
            ' Byte, which rounds to nearest, cannot overflow. Pure red gives 54.2, stored as 54.
            RawImage(Index + 0) = l
            RawImage(Index + 1) = l
            RawImage(Index + 2) = l

            ' No need to write back alpha (if available).
        Next

        ' Write back to bitmap source.
        Return BitmapSource.Create(Source.PixelWidth, Source.PixelHeight,
                                   Source.DpiX, Source.DpiY,
                                   Source.Format, Nothing,
                                   RawImage, RawStride)

    End Function

    ' Manipulates pixel data for layers below PNG 4. (non-indexed pixel format)
    Public Function ToGrayedSource(ByVal Source As IO.Stream) As ImageSource

        ' Get System.Drawing.Bitmap class for pixel manipulation.
        Dim Bitmap = DirectCast(Image.FromStream(Source), Bitmap)

        If Bitmap Is Nothing = True Then

            Return Nothing

        End If

        ' Lock bitmap for pixel manipulation.
        Dim Data As BitmapData =
            Bitmap.LockBits(New Rectangle(0, 0, Bitmap.Width, Bitmap.Height),
                            System.Drawing.Imaging.ImageLockMode.ReadWrite,
                            System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        ' Read pixel data.
        Dim RawImage As Byte() = New Byte(Data.Stride * Bitmap.Height - 1) {}
        ' LockBits with Format32bppArgb returns 32-bit pixels whatever the file's own format: four
        ' bytes each, blue first, with rows Stride bytes apart.
        Marshal.Copy(Data.Scan0, RawImage, 0, RawImage.Length)

        ' Cannot just re-cast to Color. Definitely NOT 100% correct.
        For Y As Integer = 0 To Bitmap.Height - 1

            For X As Integer = 0 To Bitmap.Width - 1

                ' Rows advance by Stride, so any row padding is skipped: with a 40-byte stride,
                ' pixel (2, 1) starts at byte 48.
                Dim RawImageIndex = Y * Data.Stride + X * 4

                Dim r = RawImage(RawImageIndex + 2)
                Dim g = RawImage(RawImageIndex + 1)
                Dim b = RawImage(RawImageIndex + 0)

                ' Calculate luma of sample -- values from YUV,
                ' not sure about gamma, but it works for me.
                Dim l As Byte = 0.2126 * r + 0.7152 * g + 0.0722 * b

                RawImage(RawImageIndex + 0) = l
                RawImage(RawImageIndex + 1) = l
                RawImage(RawImageIndex + 2) = l

            Next

        Next

        ' Write pixel data.
        Marshal.Copy(RawImage, 0, Data.Scan0, RawImage.Length)

        ' Release bitmap for pixel manipulation.
        Bitmap.UnlockBits(Data)

        ' Convert to and export as ImageSource.
        Dim Result = Bitmap.GetHbitmap()
        ' The handle was taken after UnlockBits committed the edited bytes, so it holds the grayed
        ' pixels.
        Try

            Return System.Windows.Interop.Imaging.CreateBitmapSourceFromHBitmap(Result,
                                                                 Nothing,
                                                                 Int32Rect.Empty,
                                                                 BitmapSizeOptions.FromEmptyOptions())
        Finally
            ' Both the handle and the Bitmap are released even if the conversion throws. The input
            ' stream is not closed here and remains the caller's to dispose.
            DeleteObject(Result)
            Bitmap.Dispose()
        End Try

    End Function

    Private Declare Function DeleteObject Lib "gdi32.dll" (ByVal hObject As IntPtr) As Boolean

End Module
End Namespace
