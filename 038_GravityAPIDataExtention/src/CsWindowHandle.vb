''' <summary>
''' Wraps a raw window handle so Windows Forms can use it as an owner window, as ProgressDialog.Show
''' does.
''' </summary>
Public Class CsWindowHandle
    Implements System.Windows.Forms.IWin32Window

    Private _hwnd As IntPtr

    ''' <summary>
    ''' Create a window wrapper for the given window handle h.
    ''' </summary>
    Public Sub New(ByVal h As IntPtr)
        _hwnd = h
    End Sub

    ''' <summary>
    ''' Return the wrapped window handle, i.e. implement 
    ''' the Handle property of the IWin32Window interface.
    ''' </summary>
    Public ReadOnly Property Handle() As IntPtr Implements System.Windows.Forms.IWin32Window.Handle
        Get
            Return _hwnd
        End Get
    End Property
End Class
