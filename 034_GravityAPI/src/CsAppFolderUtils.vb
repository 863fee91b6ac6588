''' <summary>
''' Finds and stores the base folder for Gravity families, trying each source in turn until one
''' gives a non-empty path. It first reads GravityFamilyBasePath under the FAMILIES key of the
''' AddinVersion entry in HKEY_CURRENT_USER. If that is empty, it tries BrowseFamilyPath, then one
''' named Revit library path, then the grandparent of the first library path, and finally the parent
''' of the running executable's folder. Trailing backslashes are trimmed first so that GetParent
''' climbs real folders: for example, C:\Lib\Fam\ becomes C:\Lib\Fam, whose grandparent is C:\.
''' Errors in each fallback are swallowed, and the result, even when empty, is written back to the
''' registry.
''' </summary>
Public Class CsAppFolderUtils

    Public Shared Function GetAppFamilyBasePath(AddinVersion As String, Application As Autodesk.Revit.ApplicationServices.Application) As String

        Dim defaultFamilyPath As String = Gravity.WIN.Common.RegistreUtils.CsRegistre.GetRegSZ(
                    Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_CURRENT_USER,
                    AddinVersion, "FAMILIES", "GravityFamilyBasePath", String.Empty, False)

        If (String.IsNullOrEmpty(defaultFamilyPath)) Then
            Dim DefaultPath = String.Empty
            defaultFamilyPath = WIN.Common.FilesFolders.FileFolderAppUtils.BrowseFamilyPath(DefaultPath)
        End If

        Dim searchMsg As String
        If (String.IsNullOrEmpty(defaultFamilyPath)) Then
            Try
                searchMsg = ""
                Dim vDumb = Application.GetLibraryPaths().Values
                For Each itm As String In Application.GetLibraryPaths().Values
                    searchMsg = searchMsg & itm & vbLf
                Next
                defaultFamilyPath = Application.GetLibraryPaths().Item("Sanipex")
                If (defaultFamilyPath.EndsWith("\")) Then
                    defaultFamilyPath = defaultFamilyPath.Substring(0, defaultFamilyPath.Length - 1)
                End If
            Catch ex As Exception
            End Try
        End If
        If (String.IsNullOrEmpty(defaultFamilyPath)) Then
            Try
                defaultFamilyPath = Application.GetLibraryPaths().First().Value
                If defaultFamilyPath.EndsWith("\") Then
                    defaultFamilyPath = defaultFamilyPath.Substring(0, defaultFamilyPath.Length - 1)
                End If
                defaultFamilyPath = IO.Directory.GetParent(IO.Directory.GetParent(defaultFamilyPath).ToString()).ToString
            Catch ex As Exception
            End Try
        End If
        If (String.IsNullOrEmpty(defaultFamilyPath)) Then
            Try
                defaultFamilyPath = IO.Directory.GetParent(IO.Path.GetDirectoryName(Diagnostics.Process.GetCurrentProcess().MainModule.FileName)).ToString
            Catch ex As Exception
            End Try
        End If
        Gravity.WIN.Common.RegistreUtils.CsRegistre.SetRegSZ(
                   Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_CURRENT_USER,
                   AddinVersion, "FAMILIES", "GravityFamilyBasePath", defaultFamilyPath, False)

        Return defaultFamilyPath
    End Function

End Class
