Imports System.Runtime.CompilerServices
Imports System.Windows.Media.Imaging

''' <summary>
''' The ribbon, the panes and the dialogs take WPF images; the resources and Revit's previews are
''' GDI+ images. Like the other parts (036, 038), 034 carries its own copy of the conversion.
''' </summary>
Module ImageExtension

    ''' <summary>PNG round trip; Nothing gives an empty BitmapImage.</summary>
    <Extension>
    Public Function ToBitmapImage(ByVal Source As System.Drawing.Image) As BitmapImage
        Dim retVal As New BitmapImage
        If Source IsNot Nothing Then
            Using mStream As New IO.MemoryStream
                Source.Save(mStream, System.Drawing.Imaging.ImageFormat.Png)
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

    ''' <summary>A WPF image re-encoded as PNG into a BitmapImage.</summary>
    <Extension>
    Public Function ToBitmapImage(ByVal Source As BitmapSource) As BitmapImage
        Dim retVal As New BitmapImage
        If Source IsNot Nothing Then
            Dim Encoder As New PngBitmapEncoder()
            Encoder.Frames.Add(BitmapFrame.Create(Source))
            Using mStream As New IO.MemoryStream
                Encoder.Save(mStream)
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
