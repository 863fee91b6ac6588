Imports System.Data.Linq
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Windows.Data
Imports System.Windows.Media.Imaging

Public Class TextToBinaryConverter

    Implements IValueConverter

    Public Function Convert(value As Object,
                 targetType As Type,
                 parameter As Object,
                 culture As CultureInfo) As Object Implements IValueConverter.Convert
        If value Is Nothing Then
            Return Nothing
        End If

        ' Stored binary data is decoded as the image file itself; text is decoded from its UTF-8 bytes.
        Dim bytearray As Byte()
        If TypeOf value Is Binary Then
            bytearray = DirectCast(value, Binary).ToArray()
        ElseIf TypeOf value Is Byte() Then
            bytearray = DirectCast(value, Byte())
        Else
            bytearray = Encoding.UTF8.GetBytes(value.ToString())
        End If
        ' For an empty string, Encoding.UTF8.GetBytes() returns an empty array, and not null
        If bytearray.Length = 0 Then
            Return Nothing
        End If

        ' Create BitmapImage and set its StreamSource
        Dim image As New BitmapImage()
        image.BeginInit()
        image.StreamSource = New MemoryStream(bytearray) ' The image file should be stored as a binary data in a MemoryStream
        image.EndInit()

        Return image

    End Function

    Public Function ConvertBack(value As Object,
                 targetType As Type,
                 parameter As Object,
                 culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' Convert the BitmapImage back to an array of bytes
        Dim image As BitmapImage = CType(value, BitmapImage)
        If image Is Nothing Then
            Return Nothing
        End If

        ' Images without a stream source, or with an empty one, give back Nothing rather than
        ' bytes.
        If image.StreamSource IsNot Nothing AndAlso image.StreamSource.Length > 0 Then
            ' Return the array of bytes
            Return GetBytesFromStream(image.StreamSource)
        End If

        Return Nothing
    End Function

    ' Utility function to obtain array of bytes from given Stream
    Private Function GetBytesFromStream(ByVal stream As Stream) As Binary
        ' Rewind first so the whole stream is copied, whatever position earlier reads left it at.
        stream.Position = 0

        Dim array As Byte() = New Byte(CInt(stream.Length) - 1) {}
        Using br As New BinaryReader(stream, Encoding.UTF8, True)
            br.Read(array, 0, CInt(stream.Length))
        End Using

        ' Wrapped as a LINQ to SQL Binary so it can be stored back in the record.
        Return New Binary(array)
    End Function

End Class
