Imports System.Runtime.InteropServices

''' <summary>
''' Posts a key to a window (Windows user32): CmdPlaceFamilyInstance sends Escape to Revit's
''' window to end the placing loop after the first instance.
''' </summary>
Public Class PressKey
    Public Const WM_KEYDOWN As Integer = &H100
    Public Const WM_KEYUP As Integer = &H101
    Public Const VK_ESCAPE As Integer = &H1B

    <DllImport("user32.dll")>
    Public Shared Function PostMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Boolean
    End Function
End Class
