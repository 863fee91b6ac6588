' Converts images between System.Drawing bitmaps and WPF bitmap types, and makes grayscale copies.
' Conversions pass either through an in-memory encoded stream (BMP or PNG) or through a GDI bitmap
' handle from GetHbitmap. Each such handle is released with the gdi32 DeleteObject import inside a
' Finally block. Grayscale is produced three ways: a GDI+ color matrix, a byte pass over WPF
' pixels, and a locked-bits pass over an image decoded from a stream.
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Interop
Imports System.Windows.Media.Imaging
Imports System.Windows.Media
Imports Gravity.WPF.DataExtention.Resources
Module ImageExtension

    ''' <summary>
    ''' GetHbitmap creates a GDI object owned by the caller, so every handle made in this module is
    ''' freed through this import.
    ''' </summary>
    <DllImport("gdi32.dll")> _
    Private Function DeleteObject(ByVal hObject As IntPtr) As Boolean
    End Function


    'Convertie une BitmapImage WPF en Bitmap
    Private Function ToBitmap(Source As BitmapImage) As System.Drawing.Bitmap
        Using tStream As New MemoryStream
            Dim mEncoder As New BmpBitmapEncoder()
            mEncoder.Frames.Add(BitmapFrame.Create(Source))
            mEncoder.Save(tStream)
            Using bmp As New System.Drawing.Bitmap(tStream)
                ' A Bitmap built from a stream needs that stream to stay open, so the copy
                ' constructor detaches the result and lets both Using blocks dispose.
                Return New System.Drawing.Bitmap(bmp)
            End Using
        End Using
    End Function

    'Convertie une image Imghge en BitmapSource
    Public Function ToBitmapImage(ByVal sBitmap As System.Drawing.Bitmap) As BitmapImage

        ' A Nothing input yields this empty, uninitialized BitmapImage, not Nothing.
        Dim retVal As New BitmapImage
        If IsNothing(sBitmap) = False Then
            Using mStream As New IO.MemoryStream
                sBitmap.Save(mStream, System.Drawing.Imaging.ImageFormat.Png)
                mStream.Position = 0
                retVal.BeginInit()
                retVal.StreamSource = mStream
                ' OnLoad decodes everything at EndInit, so the stream can be disposed when Using
                ' ends; Freeze then makes the image read-only and usable from other threads.
                retVal.CacheOption = BitmapCacheOption.OnLoad
                retVal.EndInit()
                retVal.Freeze()
            End Using
        End If
        Return retVal
    End Function

    ''' <summary>
    ''' conairtir un image en bitmapimage
    ''' </summary>
    ''' <param name="sImage"></param>
    ''' <returns></returns>
    Public Function ToBitmapImage(ByVal sImage As System.Drawing.Image) As BitmapImage

        ' m is not disposed because the BitmapImage keeps it as its source; unlike the Bitmap
        ' overload, no OnLoad or Freeze is set, and a Nothing image is replaced by the Smile
        ' resource.
        Dim m As New MemoryStream()
        Dim bmp As New BitmapImage
        If IsNothing(sImage) Then
            sImage = Resources.Resources.Smile

        End If
        sImage.Save(m, System.Drawing.Imaging.ImageFormat.Png)
        m.Position = 0
        bmp.BeginInit()
        bmp.StreamSource = m
        bmp.EndInit()
        Return bmp

    End Function

    'Convertie une image Bitmap  en imageSource
    Public Function ToImageSource(Source As Bitmap) As ImageSource

        Dim ip As IntPtr = Source.GetHbitmap()
        Dim bs As BitmapSource = Nothing
        Try
            bs = System.Windows.Interop.Imaging.CreateBitmapSourceFromHBitmap(ip, IntPtr.Zero, Int32Rect.Empty, BitmapSizeOptions.FromEmptyOptions())
        Finally
            DeleteObject(ip)

        End Try

        Return bs

    End Function

    ''' <summary>
    ''' Renvoi une image en niveau de gris
    ''' </summary>
    ''' <param name="Source"></param>
    ''' <returns></returns>
    Public Function ToGrayedImage(Source As System.Drawing.Bitmap) As System.Drawing.Bitmap

        ' Each output R, G and B is 0.3R+0.59G+0.11B, and the alpha row keeps transparency; pure
        ' red (255,0,0) becomes 76.5 in every channel.
        Dim ColorMatrice As New ColorMatrix(New Single()() _
              {New Single() {0.3F, 0.3F, 0.3F, 0, 0},
               New Single() {0.59F, 0.59F, 0.59F, 0, 0},
               New Single() {0.11F, 0.11F, 0.11F, 0, 0},
               New Single() {0, 0, 0, 1, 0},
               New Single() {0, 0, 0, 0, 1}})


        ' vSource is a same-size copy used as the drawing target; SourceCopy makes the matrix
        ' result replace its pixels instead of blending over them.
        Dim vSource As New System.Drawing.Bitmap(Source)
        Using att As New System.Drawing.Imaging.ImageAttributes

        att.SetColorMatrix(colorMatrice)

        Using g As Graphics = Graphics.FromImage(vSource)
            g.CompositingMode = CompositingMode.SourceCopy

            g.DrawImage(Source, New Rectangle(0, 0, vSource.Width, vSource.Height),
            0, 0, vSource.Width, vSource.Height, GraphicsUnit.Pixel, att)

        End Using
        End Using
        Return vSource
    End Function

    ''' <summary>
    ''' Mettre une image en noir et blanc
    ''' </summary>
    ''' <param name="Source"></param>
    ''' <returns></returns>
    Public Function ToGrayedSource(Source As BitmapSource) As Windows.Media.Imaging.BitmapSource

        ' Other formats are converted to Bgra32 so every pixel is 4 bytes in B,G,R,A order, which
        ' the Step 4 loop relies on.
        If Source.Format <> PixelFormats.Bgra32 AndAlso Source.Format <> PixelFormats.Bgr32 AndAlso Source.Format <> PixelFormats.Pbgra32 Then
            Source = New FormatConvertedBitmap(Source, PixelFormats.Bgra32, Nothing, 0)
        End If
        ' Bits are rounded up to whole bytes: 10 pixels at 32 bpp give (320+7)\8 = 40 bytes per
        ' row, with no padding between rows.
        Dim stride As Integer = (Source.PixelWidth * Source.Format.BitsPerPixel + 7) \ 8
        Dim pixels(stride * Source.PixelHeight - 1) As Byte

        Source.CopyPixels(pixels, stride, 0)
        For i As Integer = 0 To pixels.Length - 1 Step 4

            ' The weights sum to 1, so the result never exceeds 255; (R,G,B)=(200,100,50) gives
            ' 117.65, which CByte rounds to 118, and alpha at i+3 is untouched.
            Dim blue As Byte = pixels(i)
            Dim green As Byte = pixels(i + 1)
            Dim red As Byte = pixels(i + 2)
            'conlour in to graey
            Dim luminance As Byte = CByte(0.2126 * red + 0.7152 * green + 0.0722 * blue)
            pixels(i) = luminance
            pixels(i + 1) = luminance
            pixels(i + 2) = luminance

        Next

        ' The result keeps the source or converted format, DPI and stride; no palette is needed
        ' for 32-bit formats.
        Return BitmapSource.Create(Source.PixelWidth, Source.PixelHeight, Source.DpiX, Source.DpiY, Source.Format,
                                    Nothing, pixels, stride)

    End Function


    ''' <summary>
    ''' mettre une imageSource en noir/blanc
    ''' </summary>
    ''' <param name="Source"></param>
    ''' <returns></returns>
    Public Function ToGrayedSource(Source As IO.Stream) As ImageSource


        Using GrayImage As Bitmap = CType(System.Drawing.Image.FromStream(Source), Bitmap)


        If GrayImage Is Nothing Then
            Return Nothing
        End If


        ' Locking as Format32bppArgb gives 4 bytes per pixel in B,G,R,A order whatever the file's
        ' format, and rows are indexed by Stride.
        Dim data As BitmapData = GrayImage.LockBits(New Rectangle(0, 0, GrayImage.Width, GrayImage.Height), ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        ' Copy bitmap to byte array      
        Dim bytes As Byte() = New Byte(data.Stride * GrayImage.Height - 1) {}
        Marshal.Copy(data.Scan0, bytes, 0, bytes.Length)

        ' Traverse each pixel          
        For i As Integer = 0 To GrayImage.Height - 1
            For j As Integer = 0 To GrayImage.Width - 1


                ' 4 bytes per pixel          
                Dim colorIndex As Integer = i * data.Stride + j * 4

                ' Same weights as the BitmapSource overload; the alpha byte at colorIndex+3 keeps
                ' its value.
                Dim luminance As Byte = CByte(0.2126 * bytes(colorIndex + 2) + 0.7152 * bytes(colorIndex + 1) + 0.0722 * bytes(colorIndex))

                bytes(colorIndex + 1) = luminance
                bytes(colorIndex + 2) = luminance
                bytes(colorIndex) = luminance


            Next
        Next

        ' Copy byte array back to bitmap  
        Marshal.Copy(bytes, 0, data.Scan0, bytes.Length)
        ' The bits must be unlocked before GetHbitmap reads the image.
        GrayImage.UnlockBits(data)

        Dim hBitmap As IntPtr = GrayImage.GetHbitmap()
        Try

            ' Finally still runs after this Return, so the handle is deleted once the BitmapSource
            ' exists.
            Return System.Windows.Interop.Imaging.CreateBitmapSourceFromHBitmap(hBitmap, IntPtr.Zero, Int32Rect.Empty, BitmapSizeOptions.FromEmptyOptions())
        Finally
            DeleteObject(hBitmap)
        End Try
        End Using

    End Function



End Module
