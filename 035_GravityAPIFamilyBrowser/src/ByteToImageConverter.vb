' Turns a bound value's string form into bytes, then into a WPF BitmapImage read from a memory
' stream, using the Smile resource image when the value is null or the bitmap fails to load.
Imports System.Globalization
Imports System.IO
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Media.Imaging

Partial Public Class ByteToImageConverter
    Implements IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert

        ' A null binding shows the fallback image rather than nothing.
        If value Is Nothing Then
            Return ToBitmapImage(My.Resources.Smile)
        End If


        Dim stream As New MemoryStream(ConvertBase64ToByteArray(value.ToString()))
        Dim bi = New BitmapImage()

        Try
            ' EndInit decodes the stream, so bad image data throws here and falls to the Catch.
            bi.BeginInit()
            bi.StreamSource = stream
            bi.EndInit()
        Catch ex As Exception
            Return ToBitmapImage(My.Resources.Smile)
        End Try
        Return bi
    End Function

End Class
