Imports System.Runtime.InteropServices

''' <summary>
''' The shell's icon for a file type (CFUpgrader's file list), through SHGetFileInfo and the
''' SHFILEINFO structure of Gravity.API.FileUpgrader.vb. Where the shell is not there, the
''' system's application icon stands for it.
''' </summary>
Friend NotInheritable Class FileSystemSupport

    Private Const SHGFI_ICON As Integer = &H100
    Private Const SHGFI_SMALLICON As Integer = &H1
    Private Const SHGFI_LARGEICON As Integer = &H0
    Private Const SHGFI_USEFILEATTRIBUTES As Integer = &H10
    Private Const FILE_ATTRIBUTE_NORMAL As Integer = &H80

    <DllImport("shell32.dll", CharSet:=CharSet.Auto)>
    Private Shared Function SHGetFileInfo(pszPath As String, dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, cbFileInfo As Integer, uFlags As Integer) As IntPtr
    End Function

    ''' <summary>The icon of the extension (".rfa"); hIcon receives the shell's handle (Zero without shell).</summary>
    Public Shared Function IconFromFileExtension(Extension As String, Size As IconSize, ByRef hIcon As IntPtr) As Icon
        Try
            Dim Info As New SHFILEINFO()
            Dim Flags As Integer = SHGFI_ICON Or SHGFI_USEFILEATTRIBUTES Or If(Size = IconSize.Small, SHGFI_SMALLICON, SHGFI_LARGEICON)
            SHGetFileInfo(Extension, FILE_ATTRIBUTE_NORMAL, Info, Marshal.SizeOf(Info), Flags)
            hIcon = Info.hIcon
            If hIcon <> IntPtr.Zero Then Return CType(Icon.FromHandle(hIcon).Clone(), Icon)
        Catch ex As DllNotFoundException
        Catch ex As EntryPointNotFoundException
        End Try
        Return SystemIcons.Application
    End Function

End Class
