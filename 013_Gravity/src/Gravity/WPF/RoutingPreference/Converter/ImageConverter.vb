' Hands System.Drawing.Bitmap values to WPF as BitmapImage objects by encoding them to PNG in
' memory; any other value passes through unchanged, and ConvertBack is not supported.
Imports System.Drawing.Imaging
Imports System.Globalization
Imports System.IO
Imports System.Windows.Data
Imports System.Windows.Media.Imaging

Namespace Gravity.WPF.RoutingPreference.Converter
''' <summary>
''' Convert a Bitmap into a BitmapImage for WPF component compatibility
''' </summary>
Public Class ImageConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object _
        Implements IValueConverter.Convert

        If TypeOf value Is System.Drawing.Bitmap Then
            Dim stream As New MemoryStream()
            DirectCast(value, System.Drawing.Bitmap).Save(stream, ImageFormat.Png)
            ' Save leaves the stream at its end; rewinding lets the BitmapImage decode from the
            ' first byte.
            stream.Position = 0

            Dim bitmapimage As New BitmapImage()
            bitmapimage.BeginInit()
            ' No cache option is set and the stream is not disposed, so it remains the image's
            ' source.
            bitmapimage.StreamSource = stream
            bitmapimage.EndInit()

            Return bitmapimage
        Else
            Return value
        End If


    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object _
        Implements IValueConverter.ConvertBack

        Throw New System.NotImplementedException()
    End Function
End Class
End Namespace
