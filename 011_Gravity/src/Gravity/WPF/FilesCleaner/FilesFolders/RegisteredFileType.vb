Imports System.Drawing
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Namespace Gravity.WPF.FilesCleaner.FilesFolders
    ''' <summary>
    ''' The file types registered under HKEY_CLASSES_ROOT and their icons.
    ''' </summary>
    Public Class RegisteredFileType

        ''' <summary>
        ''' ExtractIconEx returns the number of icons it extracted; each handle it fills in must
        ''' later be freed with DestroyIcon.
        ''' </summary>
        <DllImport("shell32.dll", CharSet:=CharSet.Auto)>
        Private Shared Function ExtractIconEx(lpszFile As String, nIconIndex As Integer, phiconLarge As IntPtr(), phiconSmall As IntPtr(), nIcons As UInteger) As UInteger
        End Function

        <DllImport("user32.dll")>
        Private Shared Function DestroyIcon(hIcon As IntPtr) As Boolean
        End Function

        ''' <summary>
        ''' Extension (".dwg") → icon location ("C:\x.exe,1") for each extension whose type has a DefaultIcon.
        ''' </summary>
        Public Shared Function GetFileTypeAndIcon() As Hashtable
            ' Keys keep the leading dot, and a value is the DefaultIcon text with its quotes
            ' removed.
            Dim IconsInfo As New Hashtable
            Dim Root As RegistryKey = Registry.ClassesRoot
            For Each KeyName In Root.GetSubKeyNames()
                ' Only subkeys starting with "." are extensions; the other keys hold the file
                ' types they point to.
                If Not KeyName.StartsWith(".") Then Continue For
                Using KeyExt = Root.OpenSubKey(KeyName)
                    ' The default value of an extension key names its file type; a key that cannot
                    ' be opened or has no default value is skipped.
                    Dim FileType = KeyExt?.GetValue("")
                    If FileType Is Nothing Then Continue For
                    ' An extension whose default value is "X" reads its icon from "X\DefaultIcon".
                    Using KeyIcon = Root.OpenSubKey(FileType.ToString() & "\DefaultIcon")
                        Dim IconPath = KeyIcon?.GetValue("")
                        ' Quotes are removed so that GetEmbeddedIconInfo can split "file,index" at
                        ' the last comma.
                        If IconPath IsNot Nothing Then IconsInfo(KeyName) = IconPath.ToString().Replace("""", "")
                    End Using
                End Using
            Next
            Return IconsInfo
        End Function

        ''' <summary>
        ''' The icon named by "file,index" (index 0 when absent); Nothing when none can be read.
        ''' </summary>
        Public Shared Function ExtractIconFromFile(FileAndParam As String, IsLarge As Boolean) As Icon
            Dim Info = GetEmbeddedIconInfo(FileAndParam)
            ' One-element arrays, since a single icon is asked for.
            Dim Large(0) As IntPtr, Small(0) As IntPtr
            Try
                If ExtractIconEx(Info.FileName, Info.IconIndex, Large, Small, 1) = 0 Then Return Nothing
                Dim Handle = If(IsLarge, Large(0), Small(0))
                If Handle = IntPtr.Zero Then Return Nothing
                ' Clone gives the caller an icon of its own, because the Finally block destroys
                ' both extracted handles.
                Return CType(Icon.FromHandle(Handle).Clone(), Icon)
            Finally
                ' Both sizes are extracted whatever IsLarge is, so both handles are freed.
                If Large(0) <> IntPtr.Zero Then DestroyIcon(Large(0))
                If Small(0) <> IntPtr.Zero Then DestroyIcon(Small(0))
            End Try
        End Function

        Private Shared Function GetEmbeddedIconInfo(FileAndParam As String) As EmbeddedIconInfo
            Dim Info As New EmbeddedIconInfo With {.FileName = FileAndParam}
            ' The last comma is used, so "C:\x.exe,1" gives the file "C:\x.exe" with index 1; with
            ' no comma, or one at the start, the whole text is the file with index 0.
            Dim Comma = FileAndParam.LastIndexOf(","c)
            If Comma > 0 Then
                Info.FileName = FileAndParam.Substring(0, Comma)
                ' When the part after the comma is not a number, TryParse leaves IconIndex at 0.
                Integer.TryParse(FileAndParam.Substring(Comma + 1), Info.IconIndex)
            End If
            ' Environment variables in the path, such as %SystemRoot%, are expanded after trimming
            ' spaces.
            Info.FileName = Environment.ExpandEnvironmentVariables(Info.FileName.Trim())
            Return Info
        End Function

    End Class
End Namespace
