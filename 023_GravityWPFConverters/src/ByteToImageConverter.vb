' Turns a bound Base64 string into a WPF BitmapImage, one way only. Convert decodes it through
' ConvertBase64ToByteArray and loads the bytes from a memory stream. A null value or an exception
' while decoding or loading returns the smile resource instead, re-encoded as PNG by
' ToBitmapImage.
Imports System.IO
Imports System.Windows.Data
Imports System.Windows.Media.Imaging

Public Class ByteToImageConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        If value Is Nothing Then
            Return ToBitmapImage(My.Resources.smile)
        End If
        Dim img As BitmapImage = New BitmapImage()
        Try
            ' Non-string values are decoded from their ToString text; invalid Base64 throws inside
            ' the Try and falls back to the smile.
            Dim memStream As MemoryStream = New MemoryStream(ConvertBase64ToByteArray(value.ToString))
            img.BeginInit()
            img.StreamSource = memStream
            img.EndInit()
        Catch ex As Exception
            Return ToBitmapImage(My.Resources.smile)
        End Try
        Return img
    End Function
    Public Function ConvertBase64ToByteArray(Base64 As String) As Byte()
        Return System.Convert.FromBase64String(Base64)
    End Function
    Private Function ToBitmapImage(img As Drawing.Image) As BitmapImage
        Dim memStream As New MemoryStream()
        Dim ret As New BitmapImage()
        img.Save(memStream, Drawing.Imaging.ImageFormat.Png)
        ' Save leaves the stream at its end, so rewind it before the image reads from it.
        memStream.Position = 0
        ret.BeginInit()
        ret.StreamSource = memStream
        ret.EndInit()
        Return ret
    End Function
    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Return Nothing
    End Function
End Class
