' Converts images between System.Drawing and WPF imaging types, and makes grayscale copies, mostly
' as extension methods. Conversions to BitmapImage pass through an in-memory PNG stream.
' Conversions to ImageSource pass through a GDI HBITMAP, which the DeleteObject import releases in
' a Finally block once WPF has built its image from it. Grayscale comes in three forms: a
' ColorMatrix with 0.3/0.59/0.11 weights on a Bitmap copy, and per-pixel loops with
' 0.2126/0.7152/0.0722 weights on 32-bit buffers, for a BitmapSource or for an image read from a
' stream.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Interop
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports Gravity.WPF.Families.Explorer.Resources

Namespace Gravity.WPF.Families.Explorer.ImageExtention
Module ImageExtension

    ''' <summary>
    ''' Convert System.Windows.Media.Imaging.BitmapImage to a System.Drawing.Bitmap
    ''' </summary>
    ''' <param name="Source"></param>
    ''' <returns></returns>
    Private Function ToBitmap(Source As BitmapImage) As Bitmap
        Using outStream As New MemoryStream()
            ' The WPF image is encoded as BMP into memory and then decoded by GDI+.
            Dim enc As BmpBitmapEncoder = New BmpBitmapEncoder
            enc.Frames.Add(BitmapFrame.Create(Source))
            enc.Save(outStream)
            Using bitmap As Bitmap = New Bitmap(outStream)
                ' The copy holds its own pixels, because a GDI+ Bitmap built from a stream needs
                ' that stream to stay open, and both the temporary bitmap and outStream are
                ' disposed on return.
                Return New Bitmap(bitmap)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Convert a System.Drawing.Bitmap to a System.Windows.Media.Imaging.BitmapImage
    ''' </summary>
    ''' <param name="sBitmap"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' https://stackoverflow.com/questions/29510844/access-to-converter-function
    ''' </remarks>
    <System.Runtime.CompilerServices.Extension()>
    Public Function ToBitmapImage(sBitmap As System.Drawing.Bitmap) As BitmapImage
        Dim bitmapImage As New BitmapImage()
        ' A null Bitmap yields an empty BitmapImage that was never initialized.
        If sBitmap IsNot Nothing Then
            Using memory As New MemoryStream()
                sBitmap.Save(memory, System.Drawing.Imaging.ImageFormat.Png)
                memory.Position = 0
                bitmapImage.BeginInit()
                bitmapImage.StreamSource = memory
                ' With OnLoad, EndInit reads the whole stream at once, so disposing memory
                ' afterwards is fine. Freeze then makes the image read-only and usable across
                ' threads.
                bitmapImage.CacheOption = BitmapCacheOption.OnLoad
                bitmapImage.EndInit()
                bitmapImage.Freeze()
            End Using
        End If
        Return bitmapImage
    End Function


    ''' <summary>
    ''' Convert a System.Drawing.Image to a System.Windows.Media.Imaging.BitmapImage 
    ''' </summary>
    ''' <param name="sImage"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' https://stackoverflow.com/questions/29510844/access-to-converter-function
    ''' </remarks>
    <Extension()>
    Public Function ToBitmapImage(sImage As System.Drawing.Image) As BitmapImage

        Dim ms As New MemoryStream
        Dim bimg As New BitmapImage

        ' A null image is replaced by the Smile resource, so the result always has content.
        If sImage Is Nothing Then
            sImage = Global.Gravity.WPF.Families.Explorer.Resources.Resources.Smile
        End If

        sImage.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
        ms.Position = 0

        ' ms is not disposed and stays referenced as the StreamSource of the returned image.
        bimg.BeginInit()
        bimg.StreamSource = ms
        bimg.EndInit()

        Return bimg

    End Function


    ''' <summary>
    ''' Convert a System.Drawing.Bitmap to a System.Windows.Media.ImageSource
    ''' </summary>
    ''' <param name="Source"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' https://stackoverflow.com/questions/17114575/convert-system-drawing-bitmap-to-system-windows-media-imagesource
    ''' </remarks>
    <Extension()>
    Public Function ToImageSource(Source As Bitmap) As ImageSource
        ' GetHbitmap creates a GDI handle that garbage collection does not free. The Finally block
        ' deletes it even if the conversion throws.
        Dim hbitmap As IntPtr = Source.GetHbitmap()
        Dim returnImageSource As ImageSource
        Try
            ' Int32Rect.Empty takes the whole bitmap.
            returnImageSource = System.Windows.Interop.Imaging.CreateBitmapSourceFromHBitmap(hbitmap, IntPtr.Zero, Int32Rect.Empty, BitmapSizeOptions.FromEmptyOptions())
        Finally
            DeleteObject(hbitmap)
        End Try
        Return returnImageSource
    End Function

    ''' <summary>
    ''' Convert an image to a grayscale image using a ColorMatrix
    ''' </summary>
    ''' <param name="Source"></param>
    ''' <returns></returns>
    <Extension()>
    Public Function ToGrayedImage(Source As Bitmap) As Bitmap
        '' Set the grayscale ConvolutionMatrix 
        Dim x As New ColorMatrix(New Single()() _
                              {New Single() {CSng(0.3), CSng(0.3), CSng(0.3), 0, 0},
                               New Single() {CSng(0.59), CSng(0.59), CSng(0.59), 0, 0},
                               New Single() {CSng(0.11), CSng(0.11), CSng(0.11), 0, 0},
                               New Single() {0, 0, 0, 1, 0},
                               New Single() {0, 0, 0, 0, 1}})

        '' Create a new Bitmap
        Dim copybitm As New Bitmap(Source)
        ' The matrix above multiplies each pixel as a row vector. Rows are input R, G, B, A and
        ' offset, and columns are output R, G, B, A. Each color channel becomes 0.3R + 0.59G +
        ' 0.11B and alpha passes through, so pure red 255 gives 76.5 on every channel.
        Dim attrs As New ImageAttributes()
        attrs.SetColorMatrix(x)
        ' apply the modified rule 
        Using g As Graphics = Graphics.FromImage(copybitm)
            ' Source is drawn onto the copy through the matrix, and Source is left untouched.
            g.CompositingMode = System.Drawing.Drawing2D.CompositingMode.SourceCopy
            ' SourceCopy replaces the copy's pixels instead of blending, so the colored pixels
            ' already in copybitm do not show through where the result is transparent.
            g.DrawImage(Source, New System.Drawing.Rectangle(0, 0, copybitm.Width, copybitm.Height), 0, 0, copybitm.Width, copybitm.Height, GraphicsUnit.Pixel, attrs)
        End Using
        Return copybitm
    End Function

    ''' <summary>
    ''' Convert an image to a grayscale image using a ColorMatrix
    ''' </summary>
    ''' <param name="Source"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' https://en.wikipedia.org/wiki/Grayscale
    ''' </remarks>
    <System.Runtime.CompilerServices.Extension()>
    Public Function ToGrayedSource(Source As BitmapSource) As BitmapSource

        Dim src As BitmapSource = Source
        ' Any other format is converted to Bgra32, so the loop can assume 4 bytes per pixel in
        ' blue, green, red, alpha order.
        If src.Format <> PixelFormats.Bgra32 AndAlso src.Format <> PixelFormats.Bgr32 AndAlso src.Format <> PixelFormats.Pbgra32 Then
            src = New FormatConvertedBitmap(Source, PixelFormats.Bgra32, Nothing, 0)
        End If
        ' This is the row width in bytes, rounded up. A 100-pixel row at 32 bits gives (3200 + 7)
        ' \ 8 = 400, which is exactly Width*4, so stepping by 4 over the whole buffer visits every
        ' pixel.
        Dim stride As Integer = (src.PixelWidth * src.Format.BitsPerPixel + 7) \ 8
        Dim pixels As Byte() = New Byte(stride * src.PixelHeight - 1) {}
        src.CopyPixels(pixels, stride, 0)
        For p As Integer = 0 To pixels.Length - 1 Step 4
            Dim blue As Byte = pixels(p)
            Dim green As Byte = pixels(p + 1)
            Dim red As Byte = pixels(p + 2)
            ' The weights sum to 1, so gray stays within 0..255. For example, (R,G,B) = (255,0,0)
            ' gives 54.213, which becomes 54. The fourth byte is left unchanged.
            Dim gray As Byte = CByte((0.2126 * red + 0.7152 * green + 0.0722 * blue))
            pixels(p) = gray
            pixels(p + 1) = gray
            pixels(p + 2) = gray
        Next
        ' The result keeps the original size and DPI, in a 32-bit BGR format, with no palette.
        Return BitmapSource.Create(src.PixelWidth, src.PixelHeight, src.DpiX, src.DpiY, src.Format, Nothing, pixels, stride)
    End Function

    ''' <summary>
    ''' Convert an image to a grayscale image by manipulating each pixel of the image
    ''' </summary>
    ''' <param name="Source"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' https://en.wikipedia.org/wiki/Grayscale
    ''' </remarks>
    <Extension()>
    Public Function ToGrayedSource(Source As Stream) As ImageSource
        Dim img As Bitmap = DirectCast(System.Drawing.Bitmap.FromStream(Source), Bitmap)
        If img Is Nothing Then Return Nothing
        ' Locking as Format32bppArgb hands back bytes in blue, green, red, alpha order whatever
        ' the stored format, so pos, pos+1 and pos+2 are blue, green and red.
        Dim bmData As BitmapData = img.LockBits(New System.Drawing.Rectangle(0, 0, img.Width, img.Height), ImageLockMode.ReadWrite, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim pixels As Byte() = New Byte(bmData.Stride * img.Height - 1) {}
        Marshal.Copy(bmData.Scan0, pixels, 0, pixels.Length)

        For y As Integer = 0 To img.Height - 1

            For x As Integer = 0 To img.Width - 1

                ' Each row starts at y*Stride, so x=3, y=2 with Stride=400 gives 812.
                Dim pos As Integer = (y * bmData.Stride) + x * 4
                Dim px As Byte = CByte((0.2126 * pixels(pos + 2) + 0.7152 * pixels(pos + 1) + 0.0722 * pixels(pos)))
                pixels(pos + 1) = px
                pixels(pos + 2) = px
                pixels(pos) = px

            Next
        Next

        ' The gray pixels must be written back and unlocked before GetHbitmap, or the handle would
        ' carry the original colors.
        Marshal.Copy(pixels, 0, bmData.Scan0, pixels.Length)
        img.UnlockBits(bmData)

        Dim ipt As IntPtr = img.GetHbitmap()
        ' GetHbitmap has already made its own GDI copy, so img can be disposed here.
        img.Dispose()
        Dim returnImageSource As ImageSource

        Try
            returnImageSource = System.Windows.Interop.Imaging.CreateBitmapSourceFromHBitmap(ipt, IntPtr.Zero, Int32Rect.Empty, BitmapSizeOptions.FromEmptyOptions())
        Finally
            DeleteObject(ipt)
        End Try
        Return returnImageSource
    End Function

    ''' <summary>
    ''' Declares GDI's DeleteObject, used to free the HBITMAP handles that GetHbitmap creates.
    ''' </summary>
    <DllImport("gdi32.dll")>
    Private Function DeleteObject(hObject As IntPtr) As Boolean
    End Function

End Module
End Namespace
