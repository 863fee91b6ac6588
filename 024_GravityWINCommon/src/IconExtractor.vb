Imports System.Drawing
Imports System.Runtime.InteropServices

''' <summary>
''' Gets shell folder icons without reading the file system. SHGFI_USEFILEATTRIBUTES together with
''' FILE_ATTRIBUTE_DIRECTORY makes the shell treat the path as an existing folder, so an unreachable
''' network path still gets the generic folder icon.
''' </summary>
Public Class IconExtractor


    ''' <summary>
    ''' Contains information about a file object.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)>
    Private Structure SHFILEINFO
        Public hIcon As IntPtr ' : the handle to the file's icon
        Public iIcon As Integer ' : the index of the file's	icon within the image list
        Public dwAttributes As UInteger ' : Windows 95/98/Me, Windows 2000/XP: SFGAO_ flags
        ''' <summary>
        ''' 260 and 80 are the fixed buffer lengths of the native structure. The struct and the
        ''' import both use CharSet.Auto, so their layouts stay in step.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)>
        Public szDisplayName As String ' : the name of the file as it appears in the Windows Shell
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)>
        Public szTypeName As String ' : the type of the file
    End Structure

    ''' <summary>
    ''' Gets information about a file system object.
    ''' </summary>
    '''<param name="pszPath">[in] Pointer to a null-terminated string of maximum length MAXPATH
    ''' that contains the path and file name. Both absolute and relative paths are valid.
    '''
    ''' If the uFlags parameter includes the SHGFI_PIDL flag, this parameter must
    ''' be the address of an ITEMIDLIST (PIDL) structure that contains the list of
    ''' item identifiers that uniquely identifies the file within the Shell's namespace.
    ''' The PIDL must be a fully qualified PIDL. A relative PIDL will result in an
    ''' error value.
    '''
    ''' If the uFlags parameter includes the SHGFI_USEFILEATTRIBUTES flag, this
    ''' parameter does not have to be a valid file name. The function will proceed
    ''' as if the file exists with the specified name and with the file attributes
    ''' passed in the dwFileAttributes parameter. This allows you to obtain information
    ''' about a file type by passing just the extension for pszPath and passing
    ''' FILE_ATTRIBUTE_NORMAL in dwFileAttributes.
    ''' 
    ''' This string can use either short (the 8.3 form) or long file names.
    '''</param>
    ''' <param name="dwFileAttributes">
    ''' [in] Combination of one or more file attribute flags (FILE_ATTRIBUTE_ values as defined in Winnt.h).
    ''' If uFlags does not include the SHGFI_USEFILEATTRIBUTES flag, this parameter is ignored.
    ''' </param>
    ''' <param name="psfi">
    ''' [out] Pointer to a SHFILEINFO structure to receive the file information.
    ''' </param>
    ''' <param name="cbFileInfo">[in] Size of the SHFILEINFO structure pointed to by the psfi parameter.</param>
    ''' <param name="uFlags">[in] Flags that specify the file information to retrieve.</param>
    ''' <returns>
    ''' <para>
    ''' Returns a value whose meaning depends on the uFlags parameter.
    ''' </para>
    '''
    ''' <para>If uFlags does not contain SHGFI_EXETYPE or SHGFI_SYSICONINDEX, the return value is nonzero
    ''' if successful, or zero otherwise.</para>
    ''' <para>
    ''' If uFlags contains the SHGFI_EXETYPE flag, the return value specifies the type of executable file or an error.
    ''' The return value is 0 if the file is not found or is not an executable file, if the file does not contain
    ''' a valid executable image, or if there is an error in reading the file; 16 bit status code if the file is
    '''   a 16-bit executable file; 32 bit status code if the file is a 32-bit executable file.
    ''' </para>
    ''' <para>
    ''' If uFlags includes the SHGFI_SYSICONINDEX flag, the return value is a handle to the system
    ''' image list. Otherwise, the return value is a handle to the icon that can be used to retrieve
    ''' the icon from the system image list.
    ''' </para>
    '''
    ''' </returns>
    <DllImport("shell32.dll", CharSet:=CharSet.Auto)>
    Private Shared Function SHGetFileInfo(pszPath As String, dwFileAttributes As UInteger, ByRef psfi As SHFILEINFO,
        cbFileInfo As UInteger, uFlags As UInteger) As IntPtr
    End Function


    ''' <summary>
    ''' Destroys an icon and frees any memory the icon occupied.
    ''' </summary>
    ''' <param name="hIcon">Handle to the icon to be destroyed.</param>
    ''' <returns>
    ''' Nonzero value if the function succeeds. If the function fails, the return value is zero. 
    ''' </returns>
    <DllImport("user32.dll", SetLastError:=True)>
    Private Shared Function DestroyIcon(hIcon As IntPtr) As Boolean
    End Function


    ''' <summary>
    ''' These flag values come from the native header and must not be changed.
    ''' </summary>
    Private Const SHGFI_ICON As UInteger = &H100UI
    ' : get icon 
    Private Const SHGFI_LARGEICON As UInteger = &H0UI
    '* : get large icon 
    Private Const SHGFI_SMALLICON As UInteger = &H1UI
    ' : get small icon
    Private Const SHGFI_USEFILEATTRIBUTES As UInteger = &H10UI

    ''' <summary>
    ''' This has the same value as SHGFI_USEFILEATTRIBUTES, but it goes in dwFileAttributes, not in
    ''' uFlags.
    ''' </summary>
    Private Const FILE_ATTRIBUTE_DIRECTORY As UInteger = &H10UI
    ' Use to get folder icon


    ''' <summary>
    ''' Extracts icon from UNC path.
    ''' </summary>
    ''' <param name="uncPath">UNC path to get icon.</param>
    ''' <param name="largeIcon">set true to get large icon.</param>
    ''' <returns>icon extracted.</returns>
    Public Shared Function ExtractFolderIconFromUNC(uncPath As String, Optional largeIcon As Boolean = True) As Icon
        Dim shfInfo As New SHFILEINFO()
        Dim flags As UInteger = SHGFI_ICON Or SHGFI_USEFILEATTRIBUTES
        ' 0UI is SHGFI_LARGEICON and 1UI is SHGFI_SMALLICON. Because the large flag is zero,
        ' OR-ing it leaves the flags unchanged.
        If largeIcon Then
            flags = flags Or SHGFI_LARGEICON
        Else
            flags = flags Or SHGFI_SMALLICON
        End If

        ' The return value is ignored. Failure shows up as hIcon staying IntPtr.Zero in the zeroed
        ' struct. The size is taken from Marshal.SizeOf so it matches the marshalled layout.
        SHGetFileInfo(uncPath, FILE_ATTRIBUTE_DIRECTORY, shfInfo, CUInt(Marshal.SizeOf(shfInfo)), flags)

        If shfInfo.hIcon = IntPtr.Zero Then
            Return Nothing
        End If

        ' Return a copy of icon
        Dim ico As Icon = DirectCast(Icon.FromHandle(shfInfo.hIcon).Clone(), Icon)
        ' Icon.FromHandle does not own the handle. The clone holds its own copy, so the shell's
        ' handle can be destroyed here, and the caller must dispose the returned icon.
        DestroyIcon(shfInfo.hIcon)

        Return ico
    End Function

End Class
