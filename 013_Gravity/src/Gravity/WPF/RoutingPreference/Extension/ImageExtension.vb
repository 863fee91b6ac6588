' Moves images between GDI+ and WPF imaging and makes gray copies of them. Bitmap and Image become
' BitmapImage through PNG bytes in a MemoryStream, and ImageSource through a GDI bitmap handle
' that the gdi32 DeleteObject import frees afterwards. Graying comes in three forms: a color
' matrix draw for Bitmap, a byte loop over copied pixels for BitmapSource, and a LockBits byte
' loop for a stream, the last two with the same luminance weights.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Interop
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

Namespace Gravity.WPF.RoutingPreference.Extension
Module ImageExtension

    'Creates a Bitmap from its Source
    Private Function ToBitmap(ByVal Source As BitmapImage) As Bitmap
        ' Encodes the WPF image as BMP, loads it into a GDI+ Bitmap and returns a copy; a Bitmap
        ' read from a stream needs that stream kept open, so copying lets both Using blocks
        ' dispose their objects.
        Using outStream As New MemoryStream()
            Dim enc As New BmpBitmapEncoder()
            enc.Frames.Add(BitmapFrame.Create(DirectCast(Source, BitmapSource)))
            enc.Save(outStream)
            Using bmp As New Bitmap(outStream)

            Return New Bitmap(bmp)
            End Using
        End Using

    End Function

    <Extension>
    Public Function ToBitmapImage(ByVal sBitmap As Bitmap) As BitmapImage
        Dim bitmapImg As New BitmapImage()

        ' For Nothing, the new uninitialized BitmapImage is returned as is.
        If sBitmap IsNot Nothing Then
            Using memoryS As New MemoryStream()

                sBitmap.Save(memoryS, ImageFormat.Png)
                memoryS.Position = 0

                bitmapImg.BeginInit()
                bitmapImg.StreamSource = memoryS
                ' OnLoad decodes every pixel during EndInit, so the stream can be disposed when
                ' the Using block ends; Freeze then makes the image read-only and usable from
                ' other threads.
                bitmapImg.CacheOption = BitmapCacheOption.OnLoad
                bitmapImg.EndInit()
                bitmapImg.Freeze()

            End Using
        End If

        Return bitmapImg

    End Function

    <Extension>
    Public Function ToBitmapImage(ByVal sImage As System.Drawing.Image) As BitmapImage

        Dim memoryS As New MemoryStream()
        Dim bitmapImg As New BitmapImage()

        ' Nothing is replaced by the Smile resource image instead of yielding an empty image.
        If sImage Is Nothing Then
            sImage = Gravity.WPF.RoutingPreference.Resources.Resources.Smile
        End If

        sImage.Save(memoryS, System.Drawing.Imaging.ImageFormat.Png)
        memoryS.Position = 0
        bitmapImg.BeginInit()
        bitmapImg.StreamSource = memoryS
        ' This overload sets no cache option and leaves the stream open, so the stream remains the
        ' image's source.
        bitmapImg.EndInit()

        Return bitmapImg

    End Function

    ''' <summary>
    ''' Convert a Bitmap into an ImageSource
    ''' </summary>
    <Extension()>
    Public Function ToImageSource(ByVal Source As Bitmap) As ImageSource

        ' GetHbitmap creates a GDI handle that .NET does not free; the Finally block deletes it
        ' whether or not the WPF conversion throws.
        Dim ImageSource = Source.GetHbitmap

        Try
            Dim BitmapSrc As System.Windows.Media.Imaging.BitmapSource

            BitmapSrc = System.Windows.Interop.Imaging.CreateBitmapSourceFromHBitmap(
                 ImageSource, IntPtr.Zero, Int32Rect.Empty,
                 System.Windows.Media.Imaging.BitmapSizeOptions.FromEmptyOptions())

            Return BitmapSrc
        Finally
            DeleteObject(ImageSource)
        End Try
    End Function

    ''' <summary>
    ''' Gray all the pixels of the given bitmap
    ''' </summary>
    ''' <returns>grayed bitmap</returns>
    <Extension()>
    Public Function ToGrayedImage(ByVal Source As Bitmap) As Bitmap
        ' Rows are input R, G, B, A and offset, so each output color channel is 0.3R + 0.59G +
        ' 0.11B and alpha passes through; pure red (255, 0, 0) becomes about 76 in all three
        ' channels.
        Dim ColorMatrix As New ColorMatrix(New Single()() _
        {
            New Single() {0.3F, 0.3F, 0.3F, 0, 0},
            New Single() {0.59F, 0.59F, 0.59F, 0, 0},
            New Single() {0.11F, 0.11F, 0.11F, 0, 0},
            New Single() {0, 0, 0, 1, 0},
            New Single() {0, 0, 0, 0, 1}
        })

        ' The copy is the drawing target; Source is only read, so the caller's bitmap keeps its
        ' colors.
        Dim Bitmap As New Bitmap(Source)
        Using Attributes As New ImageAttributes()

        Attributes.SetColorMatrix(ColorMatrix)

        Using G As Graphics = Graphics.FromImage(Bitmap)
            ' SourceCopy writes the transformed pixels over the copy instead of blending them with
            ' its colored pixels, which matters wherever alpha is below 255.
            G.CompositingMode = System.Drawing.Drawing2D.CompositingMode.SourceCopy
            G.DrawImage(Source,
                        New Rectangle(0, 0, Bitmap.Width, Bitmap.Height),
                        0, 0, Bitmap.Width, Bitmap.Height,
                        GraphicsUnit.Pixel, Attributes)
        End Using
        End Using

        Return Bitmap
    End Function

    ''' <summary>
    ''' Gray all the pixels of the given BitmapSource
    ''' </summary>
    ''' <returns>grayed BitmapSource</returns>
    <Extension>
    Public Function ToGrayedSource(ByVal Source As BitmapSource) As BitmapSource
        If Source.Format <> PixelFormats.Bgra32 AndAlso Source.Format <> PixelFormats.Bgr32 AndAlso Source.Format <> PixelFormats.Pbgra32 Then
            Source = New FormatConvertedBitmap(Source, PixelFormats.Bgra32, Nothing, 0)
        End If
        ' Bytes per row, rounded up: 10 pixels at 32 bits give (320 + 7) \ 8 = 40.
        Dim Stride = (Source.PixelWidth * Source.Format.BitsPerPixel + 7) \ 8
        Dim Bytes(Stride * Source.PixelHeight - 1) As Byte

        Source.CopyPixels(Bytes, Stride, 0)

        ' Steps 4 bytes per pixel in B,G,R order, so Source must be a 32-bit format such as
        ' Bgra32; any other format has been converted to Bgra32 above. The fourth byte is left
        ' as is.
        For i = 0 To Bytes.Length - 1 Step 4
            Dim Blue = Bytes(i)
            Dim Green = Bytes(i + 1)
            Dim Red = Bytes(i + 2)

            ' The weights sum to 1, so Gray stays within 0 to 255; red 255 alone gives 54.2,
            ' stored as 54 by the Byte conversion.
            Dim Gray As Byte = 0.2126 * Red + 0.7152 * Green + 0.0722 * Blue

            Bytes(i) = Gray
            Bytes(i + 1) = Gray
            Bytes(i + 2) = Gray

        Next

        ' A new BitmapSource is built from the edited bytes with the same size, DPI and format;
        ' these 32-bit formats need no palette.
        Return BitmapSource.Create(Source.PixelWidth, Source.PixelHeight,
                         Source.DpiX, Source.DpiY, Source.Format,
                         Nothing, Bytes, Stride)
    End Function

    ''' <summary>
    ''' Return a grayed png from a giving stream
    ''' </summary>
    ''' <returns>grayed png</returns>
    <Extension>
    Public Function ToGrayedSource(ByVal Source As Stream) As ImageSource
        ' The decoded Bitmap is disposed on leaving, after the WPF source has been made from its
        ' handle.
        Using CImage = CType(System.Drawing.Image.FromStream(Source), Bitmap)

        If CImage Is Nothing Then Return Nothing

        ' Locking as Format32bppArgb gives 4 bytes per pixel in B, G, R, A order; rows may be
        ' padded, so positions use Data.Stride rather than Width * 4.
        Dim Data = CImage.LockBits(New Rectangle(0, 0, CImage.Width, CImage.Height),
                                    ImageLockMode.ReadWrite,
                                    System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim Bytes(Data.Stride * CImage.Height - 1) As Byte

        ' Pixels are copied out, edited in the managed array and copied back before UnlockBits
        ' commits them; alpha at Index + 3 is left alone.
        Marshal.Copy(Data.Scan0, Bytes, 0, Bytes.Length)

        For Y = 0 To CImage.Height - 1
            For X = 0 To CImage.Width - 1
                Dim Index = Y * Data.Stride + X * 4
                Dim Gray As Byte = 0.2126 * Bytes(Index + 2) + 0.7152 * Bytes(Index + 1) + 0.0722 * Bytes(Index)

                Bytes(Index + 1) = Gray
                Bytes(Index + 2) = Gray
                Bytes(Index) = Gray
            Next
        Next

        Marshal.Copy(Bytes, 0, Data.Scan0, Bytes.Length)

        CImage.UnlockBits(Data)

        ' As in ToImageSource, the handle from GetHbitmap is deleted in the Finally block.
        Dim bmpHandle = CImage.GetHbitmap()

        Try
            Dim bmpSource As BitmapSource

            bmpSource = System.Windows.Interop.Imaging.CreateBitmapSourceFromHBitmap(
                bmpHandle, IntPtr.Zero, Int32Rect.Empty,
                BitmapSizeOptions.FromEmptyOptions())

            Return bmpSource
        Finally
            DeleteObject(bmpHandle)
        End Try
        End Using
    End Function

    ''' <summary>
    ''' Frees GDI objects such as the handles returned by GetHbitmap.
    ''' </summary>
    <DllImport("gdi32.dll")>
    Private Function DeleteObject(ByVal hObject As IntPtr) As Boolean
    End Function

End Module
End Namespace
