' Turns Base64 text and GDI+ images into data a WPF binding can use: a partial converter class
' with a Base64-to-bytes helper and a PNG round trip into a BitmapImage, plus a one-way converter
' from Base64 text to a byte array.
Imports System.IO
Imports System.Windows.Data
Imports System.Windows.Media.Imaging
Partial Public Class ByteToImageConverter
    Implements IValueConverter

    Public Function ConvertBase64ToByteArray(Base64 As String) As Byte()
        Return System.Convert.FromBase64String(Base64)
    End Function

    Private Function ToBitmapImage(ByVal img As System.Drawing.Image) As BitmapImage
        Dim ms As New MemoryStream()
        Dim bi As New BitmapImage()
        img.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
        ' Rewinds the stream after saving so the BitmapImage decodes from the first PNG byte
        ' rather than from the end of the data.
        ms.Position = 0
        bi.BeginInit()
        bi.StreamSource = ms
        bi.EndInit()
        Return bi
    End Function

    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        ' One-way binding only: values edited in the target are never written back.
        Return Nothing
    End Function
End Class
''' <summary>
''' Conversion Base64 To Byte
''' </summary>
''' <remarks></remarks>
Public Class Base64ToByteConverter
    Implements IValueConverter


    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert


        If value Is Nothing Then
            Return Nothing
        End If


        ' Non-string values go through ToString first; text that is not valid Base64 raises
        ' FormatException.
        Return System.Convert.FromBase64String(value.ToString)
    End Function


    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Return Nothing
    End Function
End Class
