' Converts images between GDI+ Image objects, byte arrays and WPF BitmapImage, and overlays one
' image on another. Byte arrays come from saving into a memory stream, as BMP unless a format is
' given.
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Windows.Media.Imaging

Namespace DrawingUtils
Public Class ImageUtils

    ''' <summary>
    ''' The overlay is drawn at the top-left, at its own size, onto a clone of the background; both
    ''' inputs are disposed, so callers must not reuse them.
    ''' </summary>
    Public Shared Function Compositing(ByVal ImageFond As Image, ByVal ImageOver As Image) As Image
        Dim Newimage As Image = CType(ImageFond.Clone, Image)

        Using g As Graphics = Graphics.FromImage(Newimage)
            g.DrawImage(ImageOver, New Rectangle(0, 0, ImageOver.Width, ImageOver.Height))
        End Using
        ImageFond.Dispose()
        ImageOver.Dispose()
        Return Newimage
    End Function

    Public Shared Function ImageToByteArray(imageIn As Image, ImageFormat As System.Drawing.Imaging.ImageFormat) As Byte()
        Dim ms As New MemoryStream()
        imageIn.Save(ms, ImageFormat)
        Return ms.ToArray
    End Function

    Public Shared Function ImageToByteArray(imageIn As Image) As Byte()
        Dim ms As New MemoryStream()
        imageIn.Save(ms, Imaging.ImageFormat.Bmp)
        Return ms.ToArray
    End Function

    Public Shared Function ByteArrayToImage(byteArrayIn As Byte()) As Image
        ' The stream stays open because an Image from FromStream needs its stream for its whole
        ' lifetime.
        Dim ms As New MemoryStream(byteArrayIn)
        Return Image.FromStream(ms)
    End Function

    Public Shared Function BitmapToBitmapImage(bitmap As Bitmap) As BitmapImage
        Dim result As BitmapImage = Nothing
        If bitmap IsNot Nothing Then
            Using memory As New MemoryStream()
                bitmap.Save(memory, ImageFormat.Bmp)
                ' Rewinding lets the decoder read from the start; the OnLoad cache decodes at
                ' EndInit, so the Using can close the stream.
                memory.Position = 0
                Dim bitmapImage As New BitmapImage()
                bitmapImage.BeginInit()
                bitmapImage.StreamSource = memory
                bitmapImage.CacheOption = BitmapCacheOption.OnLoad
                bitmapImage.EndInit()
                result = bitmapImage
            End Using
        End If

        Return result
    End Function


End Class
End Namespace
