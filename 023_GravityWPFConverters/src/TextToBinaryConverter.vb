' Converts a bound byte array, or any other value's text as UTF-8 bytes, into a BitmapImage
' decoded from an in-memory stream. On the way back, it copies the image's source stream into a
' new byte array through a private helper.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Media.Imaging

''' <summary>
''' Reads bound bytes, or the bound text's UTF-8 bytes, as encoded picture data, and turns an image
''' back into the bytes of its source stream.
''' </summary>
Public Class TextToBinaryConverter
    Implements IValueConverter


    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert

        ' A Byte() is used as it is; Nothing becomes an empty string, so it gives zero bytes and
        ' no image.
        Dim Data As Byte() = If(TryCast(value, Byte()), Encoding.UTF8.GetBytes(If(value, String.Empty).ToString()))

        If Data.Length = 0 Then
            Return Nothing
        End If

        Dim image As New BitmapImage()

        image.BeginInit()
        image.StreamSource = New MemoryStream(Data)
        image.EndInit()

        Return image

    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack

        Dim image As BitmapImage = CType(value, BitmapImage)

        If image Is Nothing Then
            Return Nothing
        End If

        ' An image with no source stream, or with an empty one, gives Nothing.
        If image.StreamSource IsNot Nothing AndAlso image.StreamSource.Length > 0 Then
            Return GetBytesFromStream(image.StreamSource)
        End If

        Return Nothing

    End Function

    Private Function GetBytesFromStream(stream As Stream) As Byte()

        ' Rewinds so the copy starts at the first byte whatever the current position; a stream
        ' longer than Integer.MaxValue makes CInt throw OverflowException.
        stream.Position = 0

        Dim bytes = New Byte(CInt(stream.Length) - 1) {}

        ' The final True leaves the stream open after the reader is disposed, so the image keeps
        ' its source.
        Using binaryReader As New BinaryReader(stream, Encoding.UTF8, True)

            binaryReader.Read(bytes, 0, CInt(stream.Length))

        End Using

        Return bytes

    End Function

End Class
