' Wraps a raw window handle as an IWin32Window, so WinForms calls needing an owner accept it.
Imports System.Windows.Forms

Public Class WindowHandle
    Implements IWin32Window

    Private _hwnd As IntPtr

    Public Sub New(ByVal h As IntPtr)
        _hwnd = h
    End Sub

    ReadOnly Property Handle As IntPtr Implements IWin32Window.Handle
        Get
            Return _hwnd
        End Get
    End Property

End Class
