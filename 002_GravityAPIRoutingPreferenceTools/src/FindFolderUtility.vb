Imports System.IO
Imports Gravity.WIN.Common.FilesFolders

''' <summary>
''' Finds a family file by its bare name under the Gravity family base folder (and Revit's library
''' paths), searching every sub-folder. An empty string when it is found nowhere.
''' </summary>
Public Class FindFolderUtility

    Private ReadOnly m_BasePaths As New List(Of String)

    Public Sub New(App As Autodesk.Revit.ApplicationServices.Application)
        Dim AddinVersion As String = App.VersionNumber
        m_BasePaths.Add(FileFolderAppUtils.GetFamilyBasePath(AddinVersion, True))
        m_BasePaths.Add(PreferencesPathUtils.GetCurrentFamilyBasePath(AddinVersion))
        For Each LibraryPath In App.GetLibraryPaths().Values
            m_BasePaths.Add(LibraryPath)
        Next
    End Sub

    Public Function FindFileFolder(FileName As String) As String
        For Each BasePath In m_BasePaths
            If Not String.IsNullOrEmpty(BasePath) AndAlso Directory.Exists(BasePath) Then
                Dim Found = Directory.EnumerateFiles(BasePath, FileName, SearchOption.AllDirectories).FirstOrDefault()
                If Found IsNot Nothing Then Return Found
            End If
        Next
        Return String.Empty
    End Function

End Class
