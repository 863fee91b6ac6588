' Finds the folders and settings files used by the Gravity add-in. It covers the per-machine and
' per-user application-data folders (created on demand), a file search across the assembly folder
' and those two folders, XML lists of extra paths, the RAC_GAZ.csv lookup table, and the family
' base folder remembered under HKEY_CURRENT_USER. GetInFoldersFiles locates the XML files read by
' the two path-list readers. GetFamilyBasePath may ask the user for a folder and then stores it,
' and it feeds the CSV lookups. Option Compare Text makes string comparisons in the file
' case-insensitive.
Option Compare Text

Imports System.IO
Imports System.Xml
Imports Gravity.WIN.Common.FilesFolders
Imports Gravity.WIN.Common.RegistreUtils

Namespace FilesFolders

    Public Class FileFolderAppUtils

        ''' <summary>
        ''' Retourne le chemin de ProgramData "All users"
        ''' </summary>
        Public Shared Function GetCommonApplicationDataPath() As String

            ' WinVista 	"C:\ProgramData\" 	"%ALLUSERSPROFILE%\Gravity\2022\" 	All users
            ' Win7 	"C:\ProgramData\" 	"%ALLUSERSPROFILE%\Gravity\2022\" 	All users
            ' WinXP 	"C:\Documents and Settings\All Users\" 	"%ALLUSERSPROFILE%\Gravity\2022\" 	All users

            Dim AccessPath = String.Empty
            ' Gives <CommonApplicationData>\Gravity and creates it if absent, so callers can write
            ' there without checking first; CreateDirectory errors propagate to the caller.
            AccessPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Gravity")
            If Not Directory.Exists(AccessPath) Then
                Directory.CreateDirectory(AccessPath)
            End If

            Return AccessPath

        End Function

        ''' <summary>
        ''' Same as the overload above with the version as an extra level, so "2022" gives
        ''' ...\Gravity\2022; Path.Combine skips an empty version, leaving just ...\Gravity.
        ''' </summary>
        Public Shared Function GetCommonApplicationDataPath(AddinVersion As String) As String

            ' WinVista 	"C:\ProgramData\" 	"%ALLUSERSPROFILE%\Gravity\2022\" 	All users
            ' Win7 	"C:\ProgramData\" 	"%ALLUSERSPROFILE%\Gravity\2022\" 	All users
            ' WinXP 	"C:\Documents and Settings\All Users\" 	"%ALLUSERSPROFILE%\Gravity\2022\" 	All users

            Dim AccessPath = String.Empty
            AccessPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Gravity", AddinVersion)
            If Not Directory.Exists(AccessPath) Then
                Directory.CreateDirectory(AccessPath)
            End If

            Return AccessPath

        End Function

        ''' <summary>
        ''' Retourne le chemin du profil utilisateurs "Username\AppData\Roaming\" 
        ''' </summary>
        Public Shared Function GetApplicationDataPath() As String


            ' WinVista 	"C:\Users\<Username>\AppData\Roaming\" 	"%APPDATA%\Gravity\2022" 	User logged in
            ' Win7 	"C:\Users\<Username>\AppData\Roaming\" 	"%APPDATA%\Gravity\2022" 	User logged in
            ' WinXP 	"C:\Documents and Settings\<Username>\Application Data\" 	"%APPDATA%\Gravity\2022" 	User logged in

            Dim AccessPath = String.Empty
            ' Per-user roaming counterpart of GetCommonApplicationDataPath, also created on
            ' demand.
            AccessPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Gravity")
            If Not Directory.Exists(AccessPath) Then
                Directory.CreateDirectory(AccessPath)
            End If

            Return AccessPath
        End Function

        ''' <summary>
        ''' Versioned per-user folder, for example &lt;ApplicationData&gt;\Gravity\2022, created if
        ''' missing.
        ''' </summary>
        Public Shared Function GetApplicationDataPath(AddinVersion As String) As String


            ' WinVista 	"C:\Users\<Username>\AppData\Roaming\" 	"%APPDATA%\Gravity\2022" 	User logged in
            ' Win7 	"C:\Users\<Username>\AppData\Roaming\" 	"%APPDATA%\Gravity\2022" 	User logged in
            ' WinXP 	"C:\Documents and Settings\<Username>\Application Data\" 	"%APPDATA%\Gravity\2022" 	User logged in

            Dim AccessPath = String.Empty
            AccessPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Gravity", AddinVersion)
            If Not Directory.Exists(AccessPath) Then
                Directory.CreateDirectory(AccessPath)
            End If

            Return AccessPath
        End Function

        ''' <summary>
        ''' Returns the full path of the first match and sets FileFound to True, or returns an empty
        ''' string and leaves FileFound unchanged. Folders are searched in this order: assembly
        ''' folder, per-user folder, all-users folder. Both data folders are created as a side
        ''' effect of building the list.
        ''' </summary>
        Public Shared Function GetInFoldersFiles(AddinVersion As String, FileName As String, ByRef FileFound As Boolean) As String
            GetInFoldersFiles = String.Empty
            ' Based on the location of the assembly that contains this code, not on the host
            ' process's startup folder.
            Dim ExecutingAssemblyFolder = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
            Dim AllUserFolder = GetCommonApplicationDataPath(AddinVersion)
            Dim UserFolder = GetApplicationDataPath(AddinVersion)

            Dim SearchFolders = {ExecutingAssemblyFolder, UserFolder, AllUserFolder}
            For i = 0 To SearchFolders.Length - 1
                Dim folder As String = SearchFolders(i)
                ' With Option Compare Text this skips empty folder entries.
                If folder = String.Empty Then Continue For

                ' Inside each folder the root, Paramètres, Support and DATAS are tried in that
                ' order; the first hit ends the whole search, so a file beside the assembly wins
                ' over one in the user folder.
                If File.Exists(Path.Combine(folder, FileName)) Then
                    GetInFoldersFiles = Path.Combine(folder, FileName)
                    FileFound = True
                    Exit For
                ElseIf File.Exists(Path.Combine(folder, "Paramètres", FileName)) Then
                    GetInFoldersFiles = Path.Combine(folder, "Paramètres", FileName)
                    FileFound = True
                    Exit For
                ElseIf Not FileFound AndAlso File.Exists(Path.Combine(folder, "Support", FileName)) Then
                    GetInFoldersFiles = Path.Combine(folder, "Support", FileName)
                    FileFound = True
                    Exit For
                ElseIf Not FileFound AndAlso File.Exists(Path.Combine(folder, "DATAS", FileName)) Then
                    GetInFoldersFiles = Path.Combine(folder, "DATAS", FileName)
                    FileFound = True
                    Exit For
                End If
            Next

        End Function

        ''' <summary>
        ''' Expects a root element holding FamilyPath children, each with a PathName attribute;
        ''' returns an empty list when the file is not found or cannot be opened.
        ''' </summary>
        Public Shared Function GetAdditionalFamilyPaths(AddinVersion As String) As List(Of String)
            Dim AllPaths As New List(Of String)

            Dim xFileFound As Boolean
            Dim xFile = GetInFoldersFiles(AddinVersion, "AdditionalFamilyPaths.xml", xFileFound)
            If Not xFileFound Then Return AllPaths

            Dim xReader As StreamReader
            Try
                xReader = New StreamReader(xFile)
            Catch ex As Exception
                Return AllPaths
            End Try

            Try
                ' Setting XmlResolver to Nothing stops external DTDs and entities from being
                ' fetched; a malformed file throws out of this method after Finally closes the
                ' reader.
                Dim PathElements = XDocument.Load(New XmlTextReader(xReader) With {.XmlResolver = Nothing}).Root.Elements("FamilyPath")
                For Each xNode In PathElements
                    Try
                        ' An element without PathName makes .Value throw on Nothing; the exception
                        ' is swallowed so only that element is skipped.
                        Dim strKey As String = xNode.Attribute(XName.Get("PathName")).Value
                        AllPaths.Add(strKey)
                    Catch ex As Exception
                    End Try
                Next
            Finally
                xReader.Close()
            End Try

            Return AllPaths
        End Function

        ''' <summary>
        ''' Same flow as GetAdditionalFamilyPaths, but reads AdditionalGravityPaths elements and
        ''' their Paths attribute.
        ''' </summary>
        Public Shared Function GetAdditionalGravityPaths(AddinVersion As String) As List(Of String)
            Dim AllPaths As New List(Of String)

            Dim xFileFound As Boolean
            Dim xFile = GetInFoldersFiles(AddinVersion, "AdditionalGravityPaths.xml", xFileFound)
            If Not xFileFound Then Return AllPaths

            Dim xReader As StreamReader
            Try
                xReader = New StreamReader(xFile)
            Catch ex As Exception
                Return AllPaths
            End Try

            Try
                Dim PathElements = XDocument.Load(New XmlTextReader(xReader) With {.XmlResolver = Nothing}).Root.Elements("AdditionalGravityPaths")
                For Each xNode In PathElements
                    Try
                        Dim strKey As String = xNode.Attribute(XName.Get("Paths")).Value
                        AllPaths.Add(strKey)
                    Catch ex As Exception
                    End Try
                Next
            Finally
                xReader.Close()
            End Try

            Return AllPaths
        End Function

        ''' <summary>
        ''' Tries four RAC_GAZ.csv locations in turn and returns True at the first that exists, with
        ''' CvsDimGazFile holding that path. The order is base\Common\Lookup Tables,
        ''' base\Common\Common\Lookup Tables, the all-users Lookup Tables, then the per-user Lookup
        ''' Tables.
        ''' </summary>
        Public Shared Function GetCvsDimGazFile(AddinVersion As String, ByRef CvsDimGazFile As String) As Boolean

            GetCvsDimGazFile = False
            ' FindFolder True means the user may be asked to pick the base folder if the registry
            ' has none.
            Dim BasePath = GetFamilyBasePath(AddinVersion, True)

            If BasePathExist(BasePath) Then
                'C:\Users\Public\Documents\GravityBase\Common\Lookup Tables\RAC_GAZ.csv
                'V10
                CvsDimGazFile = Path.Combine(BasePath, "Common\Lookup Tables", "RAC_GAZ.csv")
                If File.Exists(CvsDimGazFile) Then
                    Return True
                End If
            End If

            If Not GetCvsDimGazFile AndAlso BasePathExist(BasePath) Then
                'C:\Users\Public\Documents\GravityBase\Common\Common\Lookup Tables\RAC_GAZ.csv
                'V11 versions antérieures à V11R7
                CvsDimGazFile = Path.Combine(BasePath, "Common\Common\Lookup Tables", "RAC_GAZ.csv")
                If File.Exists(CvsDimGazFile) Then
                    Return True
                End If
            End If

            ' Reached when the base folder is missing or holds neither layout.
            If Not GetCvsDimGazFile Then
                'Raccourci / Nomenclature / BimObject
                'C:\ProgramData\Gravity\2022\Lookup Tables\RAC_GAZ.csv
                CvsDimGazFile = Path.Combine(GetCommonApplicationDataPath(AddinVersion), "Lookup Tables", "RAC_GAZ.csv")
                If File.Exists(CvsDimGazFile) Then
                    Return True
                End If
            End If

            ' If this last candidate is also missing the function returns False, yet CvsDimGazFile
            ' still holds this per-user path.
            If Not GetCvsDimGazFile Then
                'Raccourci / Nomenclature / BimObject
                'C:\Users\<Username>\AppData\Roaming\Gravity\2022\Lookup Tables\RAC_GAZ.csv
                CvsDimGazFile = Path.Combine(GetApplicationDataPath(AddinVersion), "Lookup Tables", "RAC_GAZ.csv")
                If File.Exists(CvsDimGazFile) Then
                    Return True
                End If
            End If

        End Function

        ''' <summary>
        ''' Reads the base folder from the registry. If it is empty or missing and FindFolder is
        ''' True, it asks the user for one. With FindFolder False it can return an empty or
        ''' nonexistent path.
        ''' </summary>
        Public Shared Function GetFamilyBasePath(AddinVersion As String, FindFolder As Boolean) As String
            GetFamilyBasePath = CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, AddinVersion, "FAMILIES", "GravityFamilyBasePath", String.Empty, False)
            If Not BasePathExist(GetFamilyBasePath) And FindFolder Then
                Dim InitPath = String.Empty
                GetFamilyBasePath = BrowseFamilyPath(InitPath)
            End If

            If BasePathExist(GetFamilyBasePath) Then
                ' Writes back any existing folder, including one just chosen, so later calls find
                ' it without asking again.
                Call CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, AddinVersion, "FAMILIES", "GravityFamilyBasePath", GetFamilyBasePath, False)
            End If

        End Function

        ''' <summary>
        ''' InitPath is ByRef: a nonexistent start folder is replaced by My Documents in the
        ''' caller's variable too.
        ''' </summary>
        Public Shared Function BrowseFamilyPath(ByRef InitPath As String) As String
            Dim NewInitPath = String.Empty
            Dim InitSpecialFolder = Environment.SpecialFolder.MyDocuments
            If Not Directory.Exists(InitPath) Then
                InitPath = Environment.GetFolderPath(InitSpecialFolder)
            End If
            Dim Cancelled As Boolean
            Dim BasePath = FileFolderWinUtils.FindPath(Cancelled, "Recherche le dossier de base des Familles Gravity", InitPath)
            ' A cancelled search returns an empty string, which BasePathExist treats as not found.
            If Not Cancelled Then
                'ok
                NewInitPath = BasePath
            End If
            Return NewInitPath
        End Function

        ''' <summary>
        ''' Null or empty input returns False without touching the file system.
        ''' </summary>
        Public Shared Function BasePathExist(BasePath As String) As Boolean
            BasePathExist = False
            If Not String.IsNullOrEmpty(BasePath) Then
                BasePathExist = Directory.Exists(BasePath)
            End If
        End Function

        ''' <summary>
        ''' Returns a map from file name to full path for every .csv under the family base folder.
        ''' The default argument is evaluated first, so GetFamilyBasePath, with its possible prompt
        ''' and registry write, runs before the registry read.
        ''' </summary>
        Public Shared Function GetAllCsvFiles(AddinVersion As String) As Dictionary(Of String, String)

            GetAllCsvFiles = New Dictionary(Of String, String)

            Dim strFolder As String = CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, AddinVersion, "FAMILIES", "GravityFamilyBasePath", GetFamilyBasePath(AddinVersion, True), False)

            If Not String.IsNullOrEmpty(strFolder) AndAlso Directory.Exists(strFolder) Then
                GetAllFiles(strFolder, GetAllCsvFiles, "*.csv")
            End If

        End Function

        ''' <summary>
        ''' Walks BasePath and all its subfolders, adding files that match FileCriteria to AllPaths,
        ''' which is keyed by bare file name.
        ''' </summary>
        Private Shared Sub GetAllFiles(BasePath As String, AllPaths As Dictionary(Of String, String), FileCriteria As String)
            If Directory.Exists(BasePath) Then
                For Each foundFile As String In Directory.GetFiles(BasePath, FileCriteria)
                    Dim fileName As String = Path.GetFileName(foundFile)
                    ' Same-named files overwrite earlier entries, so a file in a subfolder
                    ' replaces one of the same name found higher up.
                    AllPaths(fileName) = foundFile
                Next

                For Each subDirectory As String In Directory.GetDirectories(BasePath)
                    ' Recursion depth follows the folder nesting depth.
                    GetAllFiles(subDirectory, AllPaths, FileCriteria)
                Next

            End If
        End Sub

    End Class
End Namespace
