Imports System.Globalization
Imports System.IO
Imports Gravity.WIN.Common.FilesFoldersExplorer

Namespace [Shared].DataProviders
    ''' <summary>
    ''' Tree icons (names such as "rfa.png" in Classification.xml) are files in the Images folder
    ''' beside the program; a localized copy may stand in Images\&lt;language&gt;.
    ''' </summary>
    Public Class ImageFilePathProvider

        Public Shared Function GetImageLocalPath(ImageName As String) As String
            Return Path.Combine(FileFolderExplorerUtils.GetAssemblyPath(), "Images", ImageName)
        End Function

        Public Shared Function GetImageLocalUri(ImageName As String) As Uri
            Return New Uri(GetImageLocalPath(ImageName))
        End Function

        Public Shared Function GetLocalizedImageUri(ImageName As String) As Uri
            Dim Localized = Path.Combine(FileFolderExplorerUtils.GetAssemblyPath(), "Images", CultureInfo.CurrentUICulture.TwoLetterISOLanguageName, ImageName)
            Return If(File.Exists(Localized), New Uri(Localized), GetImageLocalUri(ImageName))
        End Function

    End Class
End Namespace
