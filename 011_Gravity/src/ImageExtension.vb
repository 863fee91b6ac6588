Module ImageExtension
    <System.Runtime.InteropServices.DllImport("gdi32.dll")> Private Function DeleteObject(ByVal hObject As IntPtr) As Boolean
    End Function
    Private Function ToBitmap(Source As System.Windows.Media.Imaging.BitmapImage) As Drawing.Bitmap
        Using oMemoryStream As New IO.MemoryStream
            Dim encoder = New System.Windows.Media.Imaging.BmpBitmapEncoder
            encoder.Frames.Add(
            System.Windows.Media.Imaging.BitmapFrame.Create(
            CType(Source, System.Windows.Media.Imaging.BitmapSource)))

            encoder.Save(oMemoryStream)
            Using bitmap = New System.Drawing.Bitmap(oMemoryStream)
            ' A Bitmap read from a stream needs that stream to stay open. This copy does not, so
            ' it can outlive the disposed MemoryStream.
            Return New System.Drawing.Bitmap(bitmap)
            End Using
        End Using

    End Function
    <System.Runtime.CompilerServices.Extension()> Public Function ToImageSource(Source As System.Drawing.Bitmap) As System.Windows.Media.ImageSource
        ' GetHbitmap makes a GDI bitmap that must be freed by hand. The Finally block frees it
        ' even when the conversion throws.
        Dim hBitmap = Source.GetHbitmap
        Dim imgSource As System.Windows.Media.ImageSource
        Try
            imgSource = System.Windows.Interop.Imaging.CreateBitmapSourceFromHBitmap(
                hBitmap,
                IntPtr.Zero,
                System.Windows.Int32Rect.Empty,
                System.Windows.Media.Imaging.BitmapSizeOptions.FromEmptyOptions)
        Finally
            'Like this, you do not leak the GDI Object
            DeleteObject(hBitmap)
        End Try
        Return imgSource
    End Function


    ''' <summary>
    ''' This function creates a copy of the GDI Bitmap and changes the RGB values of every pixel
    ''' to the luminance grayscale value. The two alpha channels are left unchanged.   To realy have the image unrecognizable,
    ''' one can use a Convolution Matrix.
    ''' </summary>
    ''' <returns>The GrayImage of the specified Bitmap </returns>
    <System.Runtime.CompilerServices.Extension()>
    Public Function ToGrayedImage(Source As Drawing.Bitmap) As Drawing.Bitmap
        ' The R, G and B weights each add up to 1, so white stays white. The identity alpha row
        ' keeps transparency as it was.
        Dim colorMatrix = New System.Drawing.Imaging.ColorMatrix(New Single()() {
            New Single() {0.3F, 0.3F, 0.3F, 0, 0},
            New Single() {0.59F, 0.59F, 0.59F, 0, 0},
            New Single() {0.11F, 0.11F, 0.11F, 0, 0},
            New Single() {0, 0, 0, 1, 0},
            New Single() {0, 0, 0, 0, 1}
        })
        ' All drawing goes onto this copy, so Source is never changed.
        Dim rgbImage = New Drawing.Bitmap(Source)


        Using attributes = New System.Drawing.Imaging.ImageAttributes()
        attributes.SetColorMatrix(colorMatrix)
        Using g = System.Drawing.Graphics.FromImage(rgbImage)
            g.CompositingMode = System.Drawing.Drawing2D.CompositingMode.SourceCopy
            g.DrawImage(
                Source,
                New System.Drawing.Rectangle(0, 0, rgbImage.Width, rgbImage.Height),
                0,
                0,
                rgbImage.Width,
                rgbImage.Height,
                System.Drawing.GraphicsUnit.Pixel,
                attributes)
        End Using
        End Using
        Return rgbImage
    End Function

    ' This is a WPF variant
    ''' <summary>
    ''' This function creates a copy of the WPF Bitmap and changes the RGB values of every pixel
    ''' to the luminance grayscale value. The two alpha channels are left unchanged.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function ToGrayedSource(Source As System.Windows.Media.Imaging.BitmapSource) As System.Windows.Media.Imaging.BitmapSource
        If Source.Format <> System.Windows.Media.PixelFormats.Bgra32 AndAlso Source.Format <> System.Windows.Media.PixelFormats.Bgr32 AndAlso Source.Format <> System.Windows.Media.PixelFormats.Pbgra32 Then
            Source = New System.Windows.Media.Imaging.FormatConvertedBitmap(Source, System.Windows.Media.PixelFormats.Bgra32, Nothing, 0)
        End If
        ' This rounds the row size up to whole bytes. For example, 10 pixels at 32 bits per pixel
        ' gives (320 + 7) \ 8 = 40 bytes.
        Dim stride = (Source.PixelWidth * Source.Format.BitsPerPixel + 7) \ 8
        Dim data = New Byte((stride * Source.PixelHeight) - 1) {}

        Source.CopyPixels(data, stride, 0)

        ' Stepping by 4 assumes 4 bytes per pixel with blue first, as in Bgra32 or Bgr32. Any
        ' other format has been converted to Bgra32 above.
        For s = 0 To data.Length - 1 Step 4
            ' The weights add up to 1, so gray never goes above 255 and CByte cannot overflow. For
            ' example, r = 200, g = 100, b = 50 gives 42.52 + 71.52 + 3.61 = 117.65, which becomes
            ' 118.
            Dim b = data(s)
            Dim g = data(s + 1)
            Dim r = data(s + 2)

            'Using the Rec. 709 Luminance formula
            Dim gray As Byte = CByte(r * 0.2126 + g * 0.7152 + b * 0.0722)

            data(s) = gray 'B
            data(s + 1) = gray 'G
            data(s + 2) = gray 'R
        Next

        Return System.Windows.Media.Imaging.BitmapSource.Create(
            Source.PixelWidth,
            Source.PixelHeight,
            Source.DpiX,
            Source.DpiY,
            Source.Format,
            Nothing,
            data,
            stride)
    End Function


    ''' <summary>
    ''' This function changes the RGB values of every pixel
    ''' to the luminance grayscale value. The two alpha channels are left unchanged.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function ToGrayedSource(Source As System.IO.Stream) As System.Windows.Media.ImageSource
        'Convert the Stream to the Bitmap
        Using src = CType(Drawing.Bitmap.FromStream(Source), Drawing.Bitmap)
        If src Is Nothing Then Return Nothing
        'Create a Rectangle and BitmapData
        Dim rect = New Drawing.Rectangle(0, 0, src.Width, src.Height)
        'We'll use BGRA space with Integer gradation (32bpp)
        Dim iFormat = Drawing.Imaging.PixelFormat.Format32bppArgb
        'Locks a portion of a bitmap for writing. 
        Dim data = src.LockBits(rect, Drawing.Imaging.ImageLockMode.ReadWrite, iFormat)

        'Create byte array to copy pixel values
        Dim lineLength As Integer = (data.Stride * src.Height)
        Dim p(lineLength - 1) As Byte
        'Copy data from pointer to byte array
        Runtime.InteropServices.Marshal.Copy(data.Scan0, p, 0, p.Length)
        For y As Integer = 0 To src.Height - 1
            For x As Integer = 0 To src.Width - 1
                ' Rows can be padded, so the row start comes from Stride. For example, with y = 2,
                ' x = 3 and a stride of 40, i = 92. Bytes 92 to 94 are B, G and R, and byte 95,
                ' the alpha, is left alone.
                Dim i As Integer = ((y * data.Stride) + (x * 4))
                'Using the Rec. 709 Luminance formula
                Dim Gray As Byte = CByte((0.2126 * p(i + 2)) + (0.7152 * p(i + 1)) + (0.0722 * p(i)))
                p(i + 1) = Gray
                p(i + 2) = Gray
                p(i) = Gray
            Next
        Next

        'We unlock the bits and get out
        Runtime.InteropServices.Marshal.Copy(p, 0, data.Scan0, p.Length)
        src.UnlockBits(data)
        ' the alpha channels and bitcount are retained

        'Convert the Bitmap to ImageSource
        Dim hBitmap = src.GetHbitmap
        Dim imgSource As System.Windows.Media.ImageSource
        Try
            imgSource = System.Windows.Interop.Imaging.CreateBitmapSourceFromHBitmap(
                hBitmap,
                IntPtr.Zero,
                System.Windows.Int32Rect.Empty,
                System.Windows.Media.Imaging.BitmapSizeOptions.FromEmptyOptions)
        Finally
            'Like this, you do not leak the GDI Object
            DeleteObject(hBitmap)
        End Try
        Return imgSource
        End Using
    End Function

End Module
