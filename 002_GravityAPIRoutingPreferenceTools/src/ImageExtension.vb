' Converts images between System.Drawing bitmaps and WPF image sources, and makes grayscale copies
' of them. Each conversion to WPF goes through a GDI HBITMAP, which is freed with DeleteObject as
' soon as the WPF source is built. Grayscale comes in three forms. Bitmaps are redrawn through a
' ColorMatrix. BitmapSources and images read from a stream go through per-pixel luminance loops
' over raw 32-bit B,G,R,A bytes. In both loops the alpha byte is left as it was.
Imports System.Text
Imports System.IO
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Interop
Imports System.Runtime.InteropServices

Module ImageExtension
    ''' <summary>
    ''' GetHbitmap allocates a GDI object that the caller owns, and this import is how it is
    ''' released.
    ''' </summary>
    Private Declare Function DeleteObject Lib "gdi32.dll" (hObject As IntPtr) As Boolean

    ''' <summary>
    ''' Round-trips through a BMP-encoded memory stream. It returns a copy because a GDI+ Bitmap
    ''' built on a stream needs that stream to stay open, and here both the stream and the
    ''' intermediate bitmap are disposed.
    ''' </summary>
    Private Function ToBitmap(Source As BitmapImage) As Bitmap
        Using memoryStream As New MemoryStream()
            Dim encoder As New BmpBitmapEncoder()
            encoder.Frames.Add(BitmapFrame.Create(Source))
            encoder.Save(memoryStream)
            Using bitmap As New Bitmap(memoryStream)
                Return New Bitmap(bitmap)
            End Using
        End Using
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function ToImageSource(Source As Bitmap) As ImageSource
        Dim handle As IntPtr = Source.GetHbitmap()
        Try
            ' An empty rect converts the whole bitmap. The resulting source holds its own pixel
            ' copy, so the handle can be deleted in Finally.
            Return System.Windows.Interop.Imaging.CreateBitmapSourceFromHBitmap(handle, IntPtr.Zero, System.Windows.Int32Rect.Empty, BitmapSizeOptions.FromEmptyOptions())
        Finally
            DeleteObject(handle)
        End Try
    End Function

    Public Function ToGrayedImage(Source As Bitmap) As Bitmap
        ' Each colour output gets 0.3 R + 0.59 G + 0.11 B, and the fourth row passes alpha
        ' through. For example, pure green (0,255,0) comes out at about 150 in every channel.
        Dim grayMatrix = {
        New [Single]() {0.3F, 0.3F, 0.3F, 0, 0},
        New [Single]() {0.59F, 0.59F, 0.59F, 0, 0},
        New [Single]() {0.11F, 0.11F, 0.11F, 0, 0},
        New [Single]() {0, 0, 0, 1, 0},
        New [Single]() {0, 0, 0, 0, 1}}

        ' Works on a copy, so Source is unchanged; Source is drawn onto the copy through the
        ' matrix.
        Dim bmp As New Bitmap(Source)
        Using attributes As New ImageAttributes()
            attributes.SetColorMatrix(New ColorMatrix(grayMatrix))

            Using g As Graphics = Graphics.FromImage(bmp)
                ' SourceCopy overwrites the copy's pixels instead of blending, so semi-transparent
                ' pixels are not composited over their own coloured originals.
                g.CompositingMode = Drawing2D.CompositingMode.SourceCopy
                g.DrawImage(Source, New Rectangle(0, 0, bmp.Width, bmp.Height), 0, 0, bmp.Width, bmp.Height, GraphicsUnit.Pixel, attributes)
            End Using
        End Using

        Return bmp
    End Function

    Public Function ToGrayedSource(Source As BitmapSource) As BitmapSource
        ' Other formats are converted first, as the loop below reads 4-byte pixels.
        If Source.Format <> PixelFormats.Bgra32 AndAlso Source.Format <> PixelFormats.Bgr32 AndAlso Source.Format <> PixelFormats.Pbgra32 Then
            Source = New FormatConvertedBitmap(Source, PixelFormats.Bgra32, Nothing, 0)
        End If
        ' Bytes per row, rounded up to a whole byte. A 100-pixel row at 32 bits gives (3200 + 7) \
        ' 8 = 400.
        Dim stride As Integer = (Source.PixelWidth * Source.Format.BitsPerPixel + 7) \ 8
        Dim data As Byte() = New Byte(stride * Source.PixelHeight - 1) {}
        Source.CopyPixels(data, stride, 0)

        For i As Integer = 0 To data.Length - 1 Step 4
            Dim b As Byte = data(i)
            Dim g As Byte = data(i + 1)
            Dim r As Byte = data(i + 2)
            ' The Rec. 709 weights sum to 1, so the value stays within 0..255. White (255,255,255)
            ' maps to 255 and black stays 0.
            Dim gray As Byte = CByte(0.2126 * r + 0.7152 * g + 0.0722 * b)
            data(i) = gray
            data(i + 1) = gray
            data(i + 2) = gray
        Next

        ' Uses the possibly converted format. Bgr32 and Pbgra32 inputs keep their format, and
        ' everything else comes back as Bgra32.
        Return BitmapSource.Create(Source.PixelWidth, Source.PixelHeight, Source.DpiX, Source.DpiY, Source.Format, Nothing, data, stride)
    End Function

    Public Function ToGrayedSource(Source As Stream) As ImageSource
        Dim Bitmap As Bitmap = DirectCast(System.Drawing.Image.FromStream(Source), Bitmap)
        If Bitmap Is Nothing Then Return Nothing

        ' Locks as 32bppArgb whatever the file's own format is, so GDI+ converts the pixels and
        ' the loop can rely on 4 bytes per pixel.
        Dim data = Bitmap.LockBits(New Rectangle(0, 0, Bitmap.Width, Bitmap.Height), ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim datrgb() As Byte = New Byte(data.Stride * Bitmap.Height - 1) {}
        Marshal.Copy(data.Scan0, datrgb, 0, datrgb.Length)

        For j As Integer = 0 To Bitmap.Height - 1
            For i As Integer = 0 To Bitmap.Width - 1
                ' Rows are addressed by Stride, which can be larger than Width * 4, rather than
                ' assuming a tightly packed buffer.
                Dim idx As Integer = j * data.Stride + i * 4
                Dim gray As Byte = CByte(0.2126 * datrgb(idx + 2) + 0.7152 * datrgb(idx + 1) + 0.0722 * datrgb(idx))
                datrgb(idx + 1) = gray
                datrgb(idx + 2) = gray
                datrgb(idx + 0) = gray
            Next
        Next

        ' The modified bytes must be copied back before UnlockBits. With ReadWrite mode, unlocking
        ' commits them to the bitmap.
        Marshal.Copy(datrgb, 0, data.Scan0, datrgb.Length)
        Bitmap.UnlockBits(data)

        Dim handle As IntPtr = Bitmap.GetHbitmap()
        Try
            Return System.Windows.Interop.Imaging.CreateBitmapSourceFromHBitmap(handle, IntPtr.Zero, System.Windows.Int32Rect.Empty, BitmapSizeOptions.FromEmptyOptions())
        Finally
            DeleteObject(handle)
            Bitmap.Dispose()
        End Try
    End Function
End Module
