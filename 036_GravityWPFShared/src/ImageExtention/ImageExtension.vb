' Converts images between the System.Drawing (GDI+) and WPF imaging types and produces grayscale
' copies of both kinds. Conversions take one of three routes: encoding into a MemoryStream and
' decoding on the other side, handing a GDI bitmap handle to WPF interop, or copying raw pixel
' bytes through a buffer. Each method here that calls GetHbitmap frees the handle with the
' DeleteObject import in a Finally block, since WPF copies the pixels and the GDI handle would
' otherwise stay allocated. Only the ToBitmapImage overloads are marked as extension methods.
Imports System.Drawing
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Interop
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

Namespace ImageExtention

Public Module ImageExtension
#Region "Constant Declarations"
    ''' <summary>
    ''' Releases a GDI object such as the HBITMAP returned by Bitmap.GetHbitmap; the garbage
    ''' collector does not free those handles.
    ''' </summary>
    Private Declare Function DeleteObject _
            Lib "gdi32.dll" (ByVal hObject As IntPtr) As Boolean
#End Region
#Region "Public Methods"
    ''' <summary>
    ''' Round-trips a BitmapImage through an in-memory BMP. A Bitmap read from a stream depends on
    ''' that stream staying open, so a second Bitmap is copied from it before the Using block
    ''' disposes the stream.
    ''' </summary>
    Private Function ToBitmap(Source As BitmapImage) As Bitmap
        Dim _bitmap As Bitmap

        Using outStream = New MemoryStream()
            Dim enc As New BmpBitmapEncoder()
            enc.Frames.Add(BitmapFrame.Create(CType(Source, BitmapSource)))
            enc.Save(outStream)
            _bitmap = New Bitmap(outStream)
            ToBitmap = New Bitmap(_bitmap)
            _bitmap.Dispose()
        End Using

    End Function


    Public Function ToImageSource(Source As Bitmap) As ImageSource
        ' GetHbitmap creates a new GDI bitmap on each call; the Finally block deletes it even when
        ' the WPF conversion throws.
        Dim ImgHandle As IntPtr = Source.GetHbitmap
        Try
            ToImageSource = System.Windows.Interop.Imaging.CreateBitmapSourceFromHBitmap _
                (ImgHandle, IntPtr.Zero, Int32Rect.Empty, BitmapSizeOptions.FromEmptyOptions)
        Finally
            DeleteObject(ImgHandle)
        End Try
    End Function

    Public Function ToGrayedImage(Source As Bitmap) As Bitmap
        ' Each output R, G and B becomes 0.3·R + 0.59·G + 0.11·B of the source, and the alpha row
        ' keeps transparency. Example: pure red (255, 0, 0) becomes about (76, 76, 76).
        Dim mat As System.Drawing.Imaging.ColorMatrix = New System.Drawing.Imaging.ColorMatrix(New Single(4)() {
            New Single(4) {0.3F, 0.3F, 0.3F, 0, 0},
            New Single(4) {0.59F, 0.59F, 0.59F, 0, 0},
            New Single(4) {0.11F, 0.11F, 0.11F, 0, 0},
            New Single(4) {0, 0, 0, 1, 0},
            New Single(4) {0, 0, 0, 0, 1}})

        ' Drawing goes onto a new bitmap, so Source keeps its colors.
        Dim bmp As Bitmap = New Bitmap(Source.Width, Source.Height)
        Dim ia As System.Drawing.Imaging.ImageAttributes = New System.Drawing.Imaging.ImageAttributes()
        ia.SetColorMatrix(mat)

        Using gr = Graphics.FromImage(bmp)
            ' Passing ia to DrawImage applies the matrix while copying the source at its full
            ' pixel size.
            gr.DrawImage(Source, New System.Drawing.Rectangle(0, 0, bmp.Width, bmp.Height), 0, 0, bmp.Width, bmp.Height,
                         GraphicsUnit.Pixel, ia)
        End Using

        Return bmp
    End Function

    Public Function ToGrayedSource(Source As BitmapSource) As BitmapSource

        ' Bits per row are rounded up to whole bytes: a 32-bit image 100 pixels wide gives (3200 +
        ' 7) \ 8 = 400 bytes per row.
        Dim stride As Integer = (Source.PixelWidth * Source.Format.BitsPerPixel + 7) \ 8
        Dim pixels As Byte() = New Byte(Source.PixelHeight * stride - 1) {}

        Source.CopyPixels(pixels, stride, 0)

        ' The loop steps 4 bytes per pixel and reads them as blue, green, red, which matches
        ' 32-bit blue-first formats such as Bgra32 or Bgr32; the fourth byte is left as is.
        For i As Integer = 0 To pixels.Length - 1 Step 4
            Dim blue As Byte = pixels(i)
            Dim green As Byte = pixels(i + 1)
            Dim red As Byte = pixels(i + 2)

            ' Weights 0.2126, 0.7152 and 0.0722 favour green. Example: pure green 255 gives
            ' 182.376, which CByte rounds to 182.
            Dim gray As Byte = CByte(0.2126 * red + 0.7152 * green + 0.0722 * blue)

            pixels(i) = gray
            pixels(i + 1) = gray
            pixels(i + 2) = gray
        Next

        Return BitmapSource.Create(Source.PixelWidth, Source.PixelHeight, Source.DpiX, Source.DpiY, Source.Format, Nothing, pixels, stride)
    End Function

    Public Function ToGrayedSource(Source As Stream) As ImageSource
        Dim _sourceImage As System.Drawing.Bitmap = System.Drawing.Image.FromStream(Source)
        If _sourceImage Is Nothing Then Return Nothing

        ' Locking as Format32bppArgb makes GDI+ present every pixel as 4 bytes in blue, green,
        ' red, alpha order whatever the file's own format, so the index arithmetic below fits.
        Dim _bmpData As System.Drawing.Imaging.BitmapData = _sourceImage.LockBits(New System.Drawing.Rectangle(0, 0, _sourceImage.Width, _sourceImage.Height), System.Drawing.Imaging.ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim _bytes((_bmpData.Stride * _sourceImage.Height) - 1) As Byte
        Marshal.Copy(_bmpData.Scan0, _bytes, 0, _bytes.Length)

        For i = 0 To _sourceImage.Height - 1
            For j = 0 To _sourceImage.Width - 1
                ' Rows start Stride bytes apart; with a stride of 400, row 2, column 5 begins at 2
                ' * 400 + 5 * 4 = 820.
                Dim index As Integer = i * _bmpData.Stride + j * 4
                Dim gray As Byte = 0.2126 * _bytes(index + 2) + 0.7152 * _bytes(index + 1) + 0.0722 * _bytes(index)
                _bytes(index + 1) = gray
                _bytes(index + 2) = gray
                _bytes(index) = gray
            Next
        Next

        ' The edited bytes are copied back before UnlockBits, which then commits them into the
        ' bitmap.
        Marshal.Copy(_bytes, 0, _bmpData.Scan0, _bytes.Length)
        _sourceImage.UnlockBits(_bmpData)

        Dim ImgHandle As IntPtr = _sourceImage.GetHbitmap()

        Try
            Return System.Windows.Interop.Imaging.CreateBitmapSourceFromHBitmap(ImgHandle, IntPtr.Zero, Int32Rect.Empty, BitmapSizeOptions.FromEmptyOptions())
        Finally
            DeleteObject(ImgHandle)
            ' The decoded image is disposed only after the WPF source has copied the pixels out of
            ' the handle.
            _sourceImage.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Convert the specified <see cref="BitmapSource"/> to a <see cref="System.Drawing.Bitmap"/>.
    ''' </summary>
    Public Function ToBitmap(ByVal sBitmapSource As BitmapSource) As Bitmap

        Dim Width As Integer = sBitmapSource.PixelWidth
        Dim Height As Integer = sBitmapSource.PixelHeight
        ' Rows are packed with no padding, so a 32-bit source gives Stride = Width * 4; the bytes
        ' are then read as premultiplied 32-bit ARGB, which matches a Pbgra32 source.
        Dim Stride As Integer = Width * ((sBitmapSource.Format.BitsPerPixel + 7) \ 8)

        ' The pixels are copied out of this unmanaged block into the returned Bitmap, so the block
        ' is freed before returning.
        Dim PtrBmp As IntPtr = Marshal.AllocHGlobal(Height * Stride)
        Try
            sBitmapSource.CopyPixels(New Int32Rect(0, 0, Width, Height), PtrBmp, Height * Stride, Stride)
            ' This Bitmap only wraps the unmanaged block and does not own it, so the pixels are
            ' drawn into a separate Bitmap that outlives FreeHGlobal.
            Using _tmp As New Bitmap(Width, Height, Stride, System.Drawing.Imaging.PixelFormat.Format32bppPArgb, PtrBmp)
                Dim _copy As New Bitmap(Width, Height, System.Drawing.Imaging.PixelFormat.Format32bppPArgb)
                Using gr = Graphics.FromImage(_copy)
                    ' SourceCopy writes the pixels, alpha included, instead of blending them over
                    ' the blank target.
                    gr.CompositingMode = System.Drawing.Drawing2D.CompositingMode.SourceCopy
                    gr.DrawImage(_tmp, 0, 0, Width, Height)
                End Using
                ' Returning inside Using still disposes _tmp and runs the Finally block, both
                ' after the copy is complete.
                Return _copy
            End Using
        Finally
            Marshal.FreeHGlobal(PtrBmp)
        End Try
    End Function

    ''' <summary>
    ''' Convert the specified <see cref="System.Drawing.Bitmap"/> to <see cref="BitmapImage"/>.
    ''' </summary>
    ''' <param name="sBitmap">The specified <see cref="System.Drawing.Bitmap"/> to convert.</param>
    <System.Runtime.CompilerServices.Extension()>
    Public Function ToBitmapImage(ByVal sBitmap As System.Drawing.Bitmap) As BitmapImage
        ' A Nothing input yields this empty, uninitialised BitmapImage rather than Nothing.
        Dim bitmapImage As New BitmapImage()

        If sBitmap IsNot Nothing Then

            Using ms As New IO.MemoryStream

                sBitmap.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                ms.Position = 0

                bitmapImage.BeginInit()
                bitmapImage.StreamSource = ms
                ' OnLoad decodes everything during EndInit, so the stream can be disposed when the
                ' Using block ends; Freeze then makes the image read-only and usable from other
                ' threads.
                bitmapImage.CacheOption = BitmapCacheOption.OnLoad
                bitmapImage.EndInit()
                bitmapImage.Freeze()

            End Using

        End If

        Return bitmapImage
    End Function

    ''' <summary>
    ''' Convert the specified <see cref="BitmapSource"/> to <see cref="BitmapImage"/>.
    ''' </summary>
    ''' <param name="Source">The specified <see cref="BitmapSource"/> to convert.</param>
    <System.Runtime.CompilerServices.Extension()>
    Public Function ToBitmapImage(ByVal Source As BitmapSource) As BitmapImage

        ' An input that is already a BitmapImage is returned as the same instance, not a copy.
        Dim bitmap As BitmapImage = TryCast(Source, BitmapImage)

        If bitmap IsNot Nothing Then
            Return bitmap
        Else

            bitmap = New BitmapImage()
            Dim encoder As New BmpBitmapEncoder()
            ' Other sources are encoded as BMP and decoded again; OnLoad lets the stream close
            ' before the result is returned.
            encoder.Frames.Add(BitmapFrame.Create(Source))

            Using stream As New MemoryStream()
                encoder.Save(stream)
                stream.Position = 0

                bitmap.BeginInit()
                bitmap.CacheOption = BitmapCacheOption.OnLoad
                bitmap.StreamSource = stream
                bitmap.EndInit()
            End Using

            Return bitmap

        End If
    End Function

    ''' <summary>
    ''' Convert the specified <see cref="System.Drawing.Image"/> to <see cref="BitmapImage"/>.
    ''' </summary>
    ''' <param name="Source">The specified <see cref="System.Drawing.Image"/> to convert.</param>
    <System.Runtime.CompilerServices.Extension()>
    Public Function ToBitmapImage(ByVal Source As System.Drawing.Image) As BitmapImage

        If Source Is Nothing Then
            Throw New ArgumentNullException("Source")
        End If

        Dim converter As New System.Drawing.ImageConverter()
        ' ImageConverter turns the image into its encoded bytes, which BitmapImage then decodes
        ' from a stream that stays referenced as StreamSource.
        Dim arr() As Byte = CType(converter.ConvertTo(Source, GetType(Byte())), Byte())
        Dim ms As New IO.MemoryStream(arr)

        Dim bitmapImage As New BitmapImage
        bitmapImage.BeginInit()
        bitmapImage.StreamSource = ms
        bitmapImage.EndInit()

        Return bitmapImage

    End Function

#End Region
End Module
End Namespace
