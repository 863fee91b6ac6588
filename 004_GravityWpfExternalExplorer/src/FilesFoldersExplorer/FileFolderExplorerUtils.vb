Imports System.IO
Imports Gravity.WIN.Common.Messages
Imports Gravity.WIN.Common.RegistreUtils

Namespace Global.Gravity.WIN.Common.FilesFoldersExplorer

    ''' <summary>
    ''' Which Gravity version folder the default family paths use.
    ''' </summary>
    Public Enum DefaultVersionFamilies
        Other
        Last
        First
    End Enum

    ''' <summary>
    ''' Folders of the external explorer: its data folder (the preferences' LocationTreeDatasPath,
    ''' holding Classification.xml and DataFamilyPaths.xml) and the Gravity version folders
    ''' (ProgramData\Gravity\&lt;year&gt;).
    ''' </summary>
    Public Class FileFolderExplorerUtils

        Public Shared Function GetAssemblyPath() As String
            Return Path.GetDirectoryName(GetType(FileFolderExplorerUtils).Assembly.Location)
        End Function

        ''' <summary>
        ''' True when the folder holds both data files.
        ''' </summary>
        Public Shared Function ExistXmlDatas(PathDatas As String) As Boolean
            If String.IsNullOrEmpty(PathDatas) Then Return False
            Return File.Exists(Path.Combine(PathDatas, "Classification.xml")) AndAlso File.Exists(Path.Combine(PathDatas, "DataFamilyPaths.xml"))
        End Function

        ''' <summary>
        ''' The data folder set in the preferences, or "" when it is unset or missing (or, with
        ''' RequireXmlDatas, lacks the data files).
        ''' </summary>
        Public Shared Function GetExplorerDatasPath(ShowMessage As Boolean, RequireXmlDatas As Boolean) As String
            Dim PathDatas = CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, "Win", "EXTERNAL EXPLORER", "LocationTreeDatasPath", String.Empty, False)
            If Directory.Exists(PathDatas) AndAlso (Not RequireXmlDatas OrElse ExistXmlDatas(PathDatas)) Then Return PathDatas
            If ShowMessage Then WinMessages.ShowMessageError("Le dossier des datas n'est pas valide : " & PathDatas & vbCrLf & "Voir les préférences.", "Dossier des datas")
            Return String.Empty
        End Function

        ''' <summary>
        ''' The version folders (numbers) under ProgramData\Gravity, in ascending order.
        ''' </summary>
        Public Shared Function GetAddInVersions() As List(Of String)
            Dim BasePath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Gravity")
            If Not Directory.Exists(BasePath) Then Return New List(Of String)
            Return Directory.GetDirectories(BasePath).Select(Function(d) Path.GetFileName(d)).
                Where(Function(n) n.Length > 0 AndAlso n.All(AddressOf Char.IsDigit)).OrderBy(Function(n) CInt(n)).ToList()
        End Function

        Public Shared Function GetLastVersion() As String
            Return If(GetAddInVersions().LastOrDefault(), String.Empty)
        End Function

        Public Shared Function GetFirstVersion() As String
            Return If(GetAddInVersions().FirstOrDefault(), String.Empty)
        End Function

        ''' <summary>
        ''' ProgramData\Gravity\&lt;last version&gt;\Libraries\&lt;Language&gt;.
        ''' </summary>
        Public Shared Function GetDefaultLibrariesPath(Language As String) As String
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Gravity", GetLastVersion(), "Libraries", Language)
        End Function

        ''' <summary>
        ''' The family files (*.rfa) of a sub-category: its NodePath (Categorie&gt;SousCategorie) as
        ''' folders under the families folder of the preferences (DefaultFamilyPath). Empty when
        ''' either folder is unset or missing.
        ''' </summary>
        Public Shared Function GetNodeFamilyFiles(NodePath As String) As List(Of String)
            Dim PathFamilies = CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, "Win", "EXTERNAL EXPLORER", "DefaultFamilyPath", String.Empty, False)
            If Not Directory.Exists(PathFamilies) Then Return New List(Of String)
            Dim Folder = Path.Combine({PathFamilies}.Concat(NodePath.Split(">"c)).ToArray())
            If Not Directory.Exists(Folder) Then Return New List(Of String)
            Return Directory.GetFiles(Folder, "*.rfa").OrderBy(Function(f) f, StringComparer.OrdinalIgnoreCase).ToList()
        End Function

        ''' <summary>
        ''' The import list that 017's CmdLoadTempList loads: TempListFiles.elx (the
        ''' DefaultXmlImportTempListFile of 017's Application) in the common data folder
        ''' Gravity\Common Datas\ExternalExplorer\ListImport.
        ''' </summary>
        Public Shared Function GetTempListImportFile() As String
            Dim ListPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Gravity\Common Datas\ExternalExplorer\ListImport")
            Return Path.Combine(ListPath, "TempListFiles.elx")
        End Function

    End Class
End Namespace
