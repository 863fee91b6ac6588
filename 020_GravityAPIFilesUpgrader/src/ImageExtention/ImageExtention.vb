Imports System.Drawing
Imports System.Runtime.CompilerServices
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

Namespace ImageExtention

    ''' <summary>
    ''' This assembly's copy of the suite's picture helper (each part carries its own, see 036): only
    ''' the member the upgrader calls.
    ''' </summary>
    Friend Module ImageExtention

        Private Declare Function DeleteObject Lib "gdi32.dll" (ByVal hObject As IntPtr) As Boolean

        ''' <summary>A WPF picture of a GDI+ bitmap; the GDI handle made for it is released again.</summary>
        <Extension()>
        Public Function ToImageSource(Source As Bitmap) As ImageSource
            Dim ImgHandle As IntPtr = Source.GetHbitmap
            Try
                Return System.Windows.Interop.Imaging.CreateBitmapSourceFromHBitmap(ImgHandle, IntPtr.Zero, Int32Rect.Empty, BitmapSizeOptions.FromEmptyOptions)
            Finally
                DeleteObject(ImgHandle)
            End Try
        End Function

    End Module

End Namespace
