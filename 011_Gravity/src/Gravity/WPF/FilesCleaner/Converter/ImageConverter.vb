' Two one-way image converters for WPF bindings. The first turns a System.Drawing Bitmap into a
' WPF BitmapImage by round-tripping it through an in-memory PNG. The second hands a BitmapSource
' to ImageExtension.ToGrayedSource. Neither converts back.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Globalization
Imports System.IO
Imports System.Windows.Data

Namespace Gravity.WPF.FilesCleaner.Converter

    ''' <summary>
    ''' Convertie une image Bitmap en BitmapImage (format Png)
    ''' </summary>
    Public Class ImageConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            ' Only Bitmap values are converted; anything else, including Nothing, is returned
            ' unchanged.
            If TypeOf value Is Bitmap Then
                Dim MemoryStream As New MemoryStream

                CType(value, Bitmap).Save(MemoryStream, System.Drawing.Imaging.ImageFormat.Png)
                ' Saving leaves the stream positioned at its end, so it is rewound for BitmapImage
                ' to read the PNG from the first byte.
                MemoryStream.Position = 0

                Dim PngBitmapEncoder As New System.Windows.Media.Imaging.BitmapImage

                ' A BitmapImage only takes property settings such as StreamSource when they are
                ' made between BeginInit and EndInit.
                PngBitmapEncoder.BeginInit()
                PngBitmapEncoder.StreamSource = MemoryStream
                PngBitmapEncoder.EndInit()

                Return PngBitmapEncoder
            Else
                Return value
            End If

        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class


    ''' <summary>
    ''' Convertie une image en gris
    ''' </summary>
    Public Class ImageGreatedConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert

            ' The value is cast to BitmapSource, so any other type throws InvalidCastException.
            Return (ImageExtension.ToGrayedSource(CType(value, System.Windows.Media.Imaging.BitmapSource)))
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class

End Namespace
