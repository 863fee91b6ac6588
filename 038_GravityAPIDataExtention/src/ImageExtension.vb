Imports System.Windows.Media.Imaging

''' <summary>
''' The ribbon takes WPF images; the resources are GDI+ bitmaps. Each part of the suite carries its
''' own copy of this conversion.
''' </summary>
Module ImageExtension

    ''' <summary>PNG round trip; Nothing gives an empty BitmapImage.</summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function ToBitmapImage(ByVal sBitmap As System.Drawing.Bitmap) As BitmapImage
        Dim retVal As New BitmapImage
        If sBitmap IsNot Nothing Then
            Using mStream As New IO.MemoryStream
                sBitmap.Save(mStream, System.Drawing.Imaging.ImageFormat.Png)
                mStream.Position = 0
                retVal.BeginInit()
                retVal.StreamSource = mStream
                retVal.CacheOption = BitmapCacheOption.OnLoad
                retVal.EndInit()
                retVal.Freeze()
            End Using
        End If
        Return retVal
    End Function
End Module
