''' <summary>
''' Wraps a raw native window handle as an IWin32Window, so WinForms windows can be shown owned by
''' it.
''' </summary>
Public Class CsWindowHandle
    Implements System.Windows.Forms.IWin32Window
    Public Sub New(ByVal h As IntPtr)
        _hwnd = h
    End Sub

    Private _hwnd As IntPtr
    Public ReadOnly Property Handle As IntPtr Implements System.Windows.Forms.IWin32Window.Handle
        Get
            Return _hwnd
        End Get
    End Property
End Class
