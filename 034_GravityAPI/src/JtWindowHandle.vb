''' <summary>
''' Wraps a raw window handle as an IWin32Window, for example to act as the owner of a WinForms
''' dialog.
''' </summary>
Public Class JtWindowHandle
    Implements System.Windows.Forms.IWin32Window
    Private _hwnd As IntPtr

    Public Sub New(ByVal h As IntPtr)
        _hwnd = h
    End Sub

    Public ReadOnly Property Handle() As IntPtr Implements System.Windows.Forms.IWin32Window.Handle
        Get
            Return _hwnd
        End Get
    End Property
End Class
