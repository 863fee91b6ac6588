' Shared helpers for a Gravity add-in. They read install data (path, version, name) from the
' HKEY_LOCAL_MACHINE application key through CsRegistre, get the add-in version from Addins.ini
' beside the running assembly (asking the user when it is missing), and locate the licence XML
' under common application data. They also convert paths between the ".." prefixed form and
' absolute install paths, normalise backslashes, enumerate folders and files, and test files for
' backup names and locks. GetFolders and GetSubFolders share the static list _ArrayListDossier.
' Option Compare Text makes the VB = and <> string tests case-insensitive, but StartsWith and
' Replace keep their own case-sensitive rules.
Option Compare Text

Imports Gravity.WIN.Common.RegistreUtils
Imports Gravity.WIN.Common.InitFile
Imports Gravity.WIN.Common.FilesFolders

Namespace FilesFolders

	''' <summary>
	''' Alls functions in Static way
	''' </summary>
	Public Class FileFolderWinUtils


#Region "Menbers"

		''' <summary>
		''' Default prefix for SubsRGYFolder, PrefixRGYFolder and FormatPath; the Subs* helpers
		''' default to the same literal "..".
		''' </summary>
		Public Const RGY_PREFIXNAME = ".." ' Repère Gravity Up 1 = ..\

		Public Const RGY_APPINIT_FILE As String = "AwAppInit.exe"
		Public Const RGY_SAVEDLY_DIR As String = "\UserDataGrid"
		Public Const FILE_XML_LICENSE As String = "AcLicence.xml"
		Public Const FILE_INI_ADDINS As String = "Addins.ini"
		Public Const FILE_INI_INSTALL_SETTINGS = "InstallSettings.ini"
		Public Const ADDINS_SECTION As String = "ADDINS"
		Public Const ADDINS_KEY As String = "Version"

		''' <summary>
		''' Accumulator filled by GetFolders and GetSubFolders. GetFolders returns this same
		''' instance, so the next call clears what an earlier caller received; copy it to keep it.
		''' </summary>
		Private Shared _ArrayListDossier As New ArrayList


#End Region

#Region " Gets and Gets Shared"

		Public Shared Function GetAppPath(sAddinVersion As String) As String
			' Reads the "AppPath" value under the subkey named by sAddinVersion.
			Return CsRegistre.GetValueStrInRegApplication(RegRootKey.HKEY_LOCAL_MACHINE, sAddinVersion, "AppPath")
		End Function

		Public Shared Function GetAppPath(sAddinVersion As String, DefFolder As String) As String

			Dim InstallFolder As String = CsRegistre.GetValueStrInRegApplication(RegRootKey.HKEY_LOCAL_MACHINE, sAddinVersion, "AppPath")

			' When the registry read yields an empty string, the caller's default folder is used
			' instead.
			If InstallFolder = String.Empty Then
				InstallFolder = DefFolder
			End If

			Return InstallFolder

		End Function

		Public Shared Function GetAppVersion(sAddinVersion As String) As String
			Return CsRegistre.GetValueStrInRegApplication(RegRootKey.HKEY_LOCAL_MACHINE, sAddinVersion, "AppVersion")
		End Function

		Public Shared Function GetAppVersionName(sAddinVersion As String) As String
			Return CsRegistre.GetValueStrInRegApplication(RegRootKey.HKEY_LOCAL_MACHINE, sAddinVersion, "AppVerName")
		End Function

		Public Shared Function GetAppName(sAddinVersion As String) As String
			Return CsRegistre.GetValueStrInRegApplication(RegRootKey.HKEY_LOCAL_MACHINE, sAddinVersion, "AppName")
		End Function

		Public Shared Function GetAddInVersion(sAddinVersion As String) As String

			Dim AddInVersion As String = CsRegistre.GetValueStrInRegApplication(RegRootKey.HKEY_LOCAL_MACHINE, sAddinVersion, "AddInVersion")

			' When no "AddInVersion" value is stored, the subkey name itself is returned as the
			' version.
			If AddInVersion = String.Empty Then
				AddInVersion = sAddinVersion
			End If

			Return AddInVersion

		End Function

		Public Shared Function GetAddInVersion() As String

			' "0000" marks "no usable version" and is what triggers the prompt below.
			Dim AddInVers As String = "0000"

			Dim sAddInsDir As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)

			Dim sFileName As String = IO.Path.Combine(sAddInsDir, Gravity.WIN.Common.FilesFolders.FileFolderWinUtils.FILE_INI_ADDINS)

			If Not IO.File.Exists(sFileName) Then
				' The box only reports the problem; execution still falls through to the prompt.
				ShowIniMissing(sFileName, sAddInsDir)
			Else

				Dim IniSettings As New IniFileUtils
				IniSettings.Load(sFileName, False)

				AddInVers = IniSettings.GetKeyValue(ADDINS_SECTION, ADDINS_KEY).ToString

				' A value shorter than four characters, e.g. "25", is reset to "0000" and so also
				' leads to the prompt.
				If AddInVers.Length < 4 Or AddInVers = String.Empty Then AddInVers = "0000"
			End If

			' The prompt proposes 2025. Cancelling InputBox gives an empty string, which is
			' returned as is.
			If AddInVers = String.Empty Or AddInVers = "0000" Then AddInVers = InputBox(ADDINS_KEY, "Entrez la Version", 2025.ToString)

			Return AddInVers.ToString

		End Function

		''' <summary>
		''' The missing-file box, in its own method so that a runtime without WPF (Mono) needs WPF
		''' only when the box is really shown.
		''' </summary>
		Private Shared Sub ShowIniMissing(ByVal sFileName As String, ByVal sAddInsDir As String)
			System.Windows.MessageBox.Show("Le Fichier Ini <" & sFileName & "> n'exite pas !." & vbCrLf & vbCrLf & "Veuillez contrôler le dossier " & sAddInsDir, "Erreur", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error)
		End Sub

		Public Shared Function GetLicenceXmlFile() As String
			' Resolving the path creates the Gravity folder as a side effect, so
			' ExistLicenceXmlFile also creates it.
			Dim UserDataDir As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Gravity")
			If Not IO.Directory.Exists(UserDataDir) Then IO.Directory.CreateDirectory(UserDataDir)

			Return IO.Path.Combine(UserDataDir, FILE_XML_LICENSE)

		End Function

		Public Shared Function ExistLicenceXmlFile() As Boolean
			Return IO.File.Exists(GetLicenceXmlFile)
		End Function

#End Region ' Gets and Gets Shared

#Region "Functions shared"

		Public Shared Function SubsPrefixToFile(ByVal FileName As String, SubsPath As String, Optional Prefix As String = "..") As String

			' The trimmed name is returned when nothing is replaced, but the tests below run on
			' the untrimmed value, so leading spaces prevent a match.
			Dim RetVal As String = FileName.Trim

			If FileName <> String.Empty Then
				If Prefix <> String.Empty AndAlso IO.Directory.Exists(SubsPath) Then
					' Example: "..\Lib\a.rfa" with existing SubsPath "C:\App" becomes
					' "C:\App\Lib\a.rfa". Replace swaps every occurrence of Prefix, not only the
					' leading one.
					If FileName.StartsWith(Prefix) Then
						FileName = FileName.Replace(Prefix, SubsPath)
						RetVal = FileName
					End If
				End If
			End If

			Return RetVal

		End Function

		Public Shared Function SubsFileToPrefix(ByVal FileName As String, SubsPath As String, Optional Prefix As String = "..") As String

			Dim RetVal As String = FileName.Trim

			If FileName <> String.Empty Then
				If Prefix <> String.Empty AndAlso IO.Directory.Exists(SubsPath) Then

					' Reverse of SubsPrefixToFile: "C:\App\Lib\a.rfa" with SubsPath "C:\App"
					' becomes "..\Lib\a.rfa". The match is case-sensitive.
					If FileName.StartsWith(SubsPath) Then
						FileName = FileName.Replace(SubsPath, Prefix)
						RetVal = FileName
					End If

				End If
			End If

			Return RetVal

		End Function

		Public Shared Function SubsPrefixToPath(ByVal PathName As String, SubsPath As String, Optional Prefix As String = "..") As String

			' Same logic as SubsPrefixToFile, applied to a folder path.
			Dim RetVal As String = PathName.Trim

			If PathName <> String.Empty Then
				If Prefix <> String.Empty AndAlso IO.Directory.Exists(SubsPath) Then

					If PathName.StartsWith(Prefix) Then
						PathName = PathName.Replace(Prefix, SubsPath)
						RetVal = PathName
					End If

				End If
			End If

			Return RetVal

		End Function

		Public Shared Function SubsPathToPrefix(ByVal PathName As String, SubsPath As String, Optional Prefix As String = "..") As String

			' Same logic as SubsFileToPrefix, applied to a folder path.
			Dim RetVal As String = PathName.Trim

			If PathName <> String.Empty Then
				If Prefix <> String.Empty AndAlso IO.Directory.Exists(SubsPath) Then

					If PathName.StartsWith(SubsPath) Then
						PathName = PathName.Replace(SubsPath, Prefix)
						RetVal = PathName
					End If

				End If
			End If

			Return RetVal

		End Function

		''' <summary>
		''' Return Repertoire (fullpath), substitued (Prefix remplacé par le repertoire d'installation lu dans le registre);
		''' </summary>
		''' <param name="Key"> Nom du repertoire Gravity (Sous CLE du Module))</param>
		''' <param name="FolderPath">Chemin d'accès contenant le Prefix</param>
		''' <returns>String</returns>
		Public Shared Function SubsRGYFolder(ByVal Key As String, FolderPath As String, Optional ByVal Prefix As String = FileFolderWinUtils.RGY_PREFIXNAME, Optional AddEndDirSep As Boolean = False) As String

			Dim RetVal As String = String.Empty

			Try

				FolderPath = FolderPath.Trim

				If FolderPath <> "" Then
					' A path that already exists is returned untouched; only paths that don't
					' resolve are substituted.
					If IO.Directory.Exists(FolderPath) Then
						RetVal = FolderPath
					Else
						If AddEndDirSep Then
							RetVal = FileFolderWinUtils.AddDirSep(FolderPath.Replace(Prefix, FileFolderWinUtils.GetAppPath(Key)))
						Else
							' Example: "..\Data" with AppPath "C:\Gravity\" gives
							' "C:\Gravity\\Data", which ConvertPath reduces to "C:\Gravity\Data".
							' An empty Prefix makes String.Replace throw, which ends in the
							' message box and an empty result.
							RetVal = FolderPath.Replace(Prefix, FileFolderWinUtils.GetAppPath(Key))
						End If

						RetVal = ConvertPath(RetVal)

					End If
				End If

			Catch ex As Exception
				' On any failure the user is told, and the empty RetVal is returned.
				System.Windows.MessageBox.Show("Erreur lors de l'obtention d'un Dossier Gravity " + Key + "!." & vbCrLf _
											  & "Contrôler le répertoire Gravity " + Key + "." & vbCrLf _
											  & vbCrLf & ex.Message, "SubsRGYDossier", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error)
			End Try

			Return RetVal

		End Function

		''' <summary>
		''' Return Repertoire (fullpath), Prefixed (le repertoire d'installation lu dans le registre remplacé par le Prefix);
		''' </summary>
		''' <param name="Key"> Nom du repertoire Gravity (Sous CLE du Module))</param>
		''' <param name="FolderPath">Chemin d'accès contenant le repertoire d'installation</param>
		''' <returns>String</returns>
		Public Shared Function PrefixRGYFolder(ByVal Key As String, FolderPath As String, Optional ByVal Prefix As String = FileFolderWinUtils.RGY_PREFIXNAME, Optional AddEndDirSep As Boolean = False) As String

			Dim RetVal As String = String.Empty

			Try

				FolderPath = FolderPath.Trim

				If FolderPath <> "" Then

					' Unlike SubsRGYFolder, there is no existence test: the install path read for
					' Key is always replaced by Prefix. An empty install path makes Replace throw
					' and lands in the Catch.
					If AddEndDirSep Then
						RetVal = FileFolderWinUtils.AddDirSep(FolderPath.Replace(FileFolderWinUtils.GetAppPath(Key), Prefix))
					Else
						RetVal = FolderPath.Replace(FileFolderWinUtils.GetAppPath(Key), Prefix)
					End If

					RetVal = ConvertPath(RetVal)

				End If

			Catch ex As Exception
				System.Windows.MessageBox.Show("Erreur lors de l'obtention d'un Dossier Gravity " + Key + "!." & vbCrLf _
											  & "Contrôler le répertoire Gravity " + Key + "." & vbCrLf _
											  & vbCrLf & ex.Message, "PrefixRGYFolder", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error)
			End Try

			Return RetVal

		End Function

		''' <summary>
		''' Change les double sens "/" par des simple sens "\", et les double "\\" en simple "\"
		''' </summary>
		''' <param name="Path"></param>
		''' <returns>String</returns>
		Public Shared Function ConvertPath(ByVal Path As String) As String

			Dim RetVal As String = String.Empty

			Try

				' Null or empty input yields an empty string.
				If Path IsNot Nothing AndAlso Path <> "" Then
					' One pass only. Three backslashes in a row become two. A leading "\\" of a
					' UNC path is kept.
					RetVal = Path.Replace("/", "\").Replace("\\", "\")
					' Example: "//srv/share" becomes "\\srv\share" after the slash swap, the
					' collapse leaves "\srv\share", and this line restores "\\srv\share".
					' "C:/a//b" simply becomes "C:\a\b".
					If Path.Replace("/", "\").StartsWith("\\") Then RetVal = "\" + RetVal
				End If

			Catch ex As Exception

			End Try

			Return RetVal

		End Function

		Public Shared Function FormatPath(StrPath As String, AddEndDirSep As Boolean) As String

			If StrPath.Trim <> "" Then
				' A rooted fragment such as "\Data" becomes "..\Data", the form SubsRGYFolder
				' resolves against the install folder.
				If StrPath.StartsWith("\"c) Then StrPath = RGY_PREFIXNAME + StrPath
				If AddEndDirSep Then StrPath = AddDirSep(StrPath)
			End If

			Return StrPath.Trim

		End Function

		Public Shared Function GetSubFiles(Path As String, searchPattern As String) As String()

			Dim RetVal() As String = Nothing

			Try

				' Only descendants of Path are listed (GetSubFolders never adds the root), so
				' files lying directly in Path are not returned. This call also resets the shared
				' folder list.
				Dim Folders As ArrayList = FileFolderWinUtils.GetFolders(Path, True)

				Dim arrRootFiles() As String
				Dim iStart As Integer

				For i As Integer = 0 To Folders.Count - 1

					Try
						arrRootFiles = IO.Directory.GetFiles(Folders(i), searchPattern)
					Catch exFolder As Exception
						' A folder whose files can't be read is skipped rather than ending the
						' scan.
						Continue For
					End Try

					If arrRootFiles.Length > 0 Then
						If RetVal Is Nothing Then
							RetVal = arrRootFiles
						Else

							' Appends by growing the array: with 3 files held and 2 new ones, it
							' is resized to 5 and the new ones are copied from index 3.
							iStart = RetVal.Length
							ReDim Preserve RetVal(arrRootFiles.Length + RetVal.Length - 1)

							arrRootFiles.CopyTo(RetVal, iStart)

						End If
					End If

				Next

			Catch ex As Exception

			End Try

			' Nothing, not an empty array, when no file matched or the folder scan failed.
			Return RetVal

		End Function

		Public Shared Function GetRevitFiles(RootFolder As String, cFilter As String, IncludeSubFolder As Boolean) As List(Of String)

			Dim RetList As New List(Of String)
			Dim arrFiles() As String = Nothing

			If RootFolder <> String.Empty Then

				If IncludeSubFolder Then
					' No Try here, so an unreadable folder or invalid pattern propagates its
					' exception to the caller.
					arrFiles = IO.Directory.GetFiles(RootFolder, cFilter, System.IO.SearchOption.AllDirectories)
				Else
					arrFiles = IO.Directory.GetFiles(RootFolder, cFilter, System.IO.SearchOption.TopDirectoryOnly)
				End If

				For Each sFile As String In arrFiles
					' Names ending in a ".NNNN.ext" style suffix are dropped; see IsNotBackupFile.
					If IsNotBackupFile(sFile) Then RetList.Add(sFile)
				Next

			End If

			Return RetList

		End Function

		Public Shared Function IsNotBackupFile(RootFile As IO.FileInfo) As Boolean

			' Only the last nine characters of the file name are examined; a name shorter than
			' that can't carry the suffix.
			If RootFile.Name.Length < 9 Then
				Return True
			Else
				If RootFile.Name.Substring(RootFile.Name.Length - 9).Length > 0 Then

					Dim sExt As String = RootFile.Name.Substring(RootFile.Name.Length - 9)

					Dim iVal As Int64 = 0
					' Example: "Plan.0001.rvt" ends in ".0001.rvt": a dot followed by four digits,
					' so it is reported as a backup (False). "Plan.rvt" is shorter than nine
					' characters and gives True. The last four characters are not tested.
					If sExt(0).ToString.Equals(".") Then
						If Int64.TryParse(sExt(1).ToString, iVal) Then
							If Int64.TryParse(sExt(2).ToString, iVal) Then
								If Int64.TryParse(sExt(3).ToString, iVal) Then
									If Int64.TryParse(sExt(4).ToString, iVal) Then

										Return False

									End If
								End If
							End If
						End If
					End If

				End If
			End If

			Return True

		End Function

		Public Shared Function IsNotBackupFile(FileName As String) As Boolean

			' Same test as the FileInfo overload, applied to the end of the full path string.
			If FileName.Length < 9 Then
				Return True
			Else
				If FileName.Substring(FileName.Length - 9).Length > 0 Then

					Dim sExt As String = FileName.Substring(FileName.Length - 9)

					Dim iVal As Int64 = 0
					If sExt(0).ToString.Equals(".") Then
						If Int64.TryParse(sExt(1).ToString, iVal) Then
							If Int64.TryParse(sExt(2).ToString, iVal) Then
								If Int64.TryParse(sExt(3).ToString, iVal) Then
									If Int64.TryParse(sExt(4).ToString, iVal) Then

										Return False

									End If
								End If
							End If
						End If
					End If

				End If
			End If

			Return True

		End Function

		''' <summary>
		''' Retourne un Boolean indiquant si le fichier Sfile est deja utilisé ou non.
		''' </summary>
		''' <param name="sFile"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Shared Function FileInUse(ByVal sFile As String) As Boolean

			Dim retval As Boolean = False

			If IO.File.Exists(sFile) Then
				Try
					' Opening with FileShare.None fails while any other handle is open. Any
					' failure, including access denied, counts as "in use". A missing file gives
					' False.
					Using F As New IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
					End Using
				Catch
					retval = True
				End Try
			End If

			Return retval

		End Function

		Public Shared Function CreateFolder(NewFolder As String) As Boolean

			Try

				NewFolder = NewFolder.Trim

				' True when the folder exists or was created. A blank name or a failed creation
				' reaches the end of the function, which returns the default False.
				If NewFolder <> String.Empty Then
					If Not IO.Directory.Exists(NewFolder) Then
						IO.Directory.CreateDirectory(NewFolder)
					End If
					Return True
				End If

			Catch ex As Exception

			End Try

		End Function

		''' <summary>
		''' Fonction qui retourne La liste des Dossiers et Sous dossiers d'un répertoire.<br></br>
		''' Function that returns a list of folders and subfolders in a directory.
		''' </summary>
		''' <param name="StrPathName"></param>
		''' <param name="FindSubFolders"></param>
		''' <returns>ArrayList contenant tous les noms des dossiers/sous dossiers trouvés</returns>
		''' <remarks></remarks>
		Public Shared Function GetFolders(StrPathName As String, FindSubFolders As Boolean) As ArrayList

			_ArrayListDossier.Clear()

			' A folder that cannot be listed is skipped in GetSubFolders and the scan goes on.
			' Without FindSubFolders, a root that cannot be listed throws and is swallowed here.
			Try


				'Vérifie que le chemin d'acces existe
				If IO.Directory.Exists(StrPathName) Then

					' Trailing backslashes are stripped before listing.
					StrPathName = FileFolderWinUtils.RemoveDirSep(StrPathName) ' Suppression du backslash "\" à la fin du nom du répertoire
					If FindSubFolders Then
						' Fills the shared list depth-first; the Sort below then reorders it
						' alphabetically by full path.
						GetSubFolders(StrPathName)      ' Folders and sub-folders
					Else
						Dim Dossier As String
						' Only the immediate children are listed; an exception here leaves the
						' list empty or partly filled.
						For Each Dossier In IO.Directory.GetDirectories(StrPathName)
							_ArrayListDossier.Add(Dossier)
						Next
					End If

				End If
				_ArrayListDossier.Sort()

			Catch ex As Exception

			End Try

			Return _ArrayListDossier

		End Function

		''' <summary>Recherche de sous dossiers
		''' Fonction Privée
		''' </summary>
		''' <remarks></remarks>
		Private Shared Sub GetSubFolders(SubFolder As String)
			Dim sDossier As String
			Dim arrDossiers() As String
			Try
				' A folder that can't be listed has already been added by its parent; only its
				' descendants are lost.
				arrDossiers = IO.Directory.GetDirectories(SubFolder)
			Catch ex As Exception
				Return
			End Try
			For Each sDossier In arrDossiers
				SubFolder = sDossier
				' Each child is added before its own descendants are visited.
				_ArrayListDossier.Add(SubFolder)
				GetSubFolders(SubFolder)
			Next
		End Sub

		Public Shared Function AddDirSep(Value As String) As String

			Dim RetVal As String = String.Empty

			Try

				' Null or blank input gives an empty string, never a lone "\".
				If Value IsNot Nothing Then

					Value = Value.Trim

					If Value <> "" Then

						If Value.EndsWith("\"c) Then
							RetVal = Value
						Else
							RetVal = Value + "\"
						End If

					End If

				End If

			Catch ex As Exception

			End Try

			Return RetVal

		End Function

		''' <summary>
		''' Same behaviour as AddDirSep.
		''' </summary>
		Public Shared Function AddEndDirSep(Value As String) As String

			Dim RetVal As String = String.Empty

			Try

				If Value IsNot Nothing Then

					Value = Value.Trim

					If Value <> "" Then

						If Value.EndsWith("\"c) Then
							RetVal = Value
						Else
							RetVal = Value + "\"
						End If

					End If

				End If

			Catch ex As Exception

			End Try

			Return RetVal

		End Function

		Public Shared Function AddStartDirSep(Value As String) As String

			Dim RetVal As String = String.Empty

			Try

				If Value IsNot Nothing Then

					Value = Value.Trim

					If Value <> "" Then

						' Example: "Data" becomes "\Data", while "\Data" is kept as it is.
						If Value.StartsWith("\"c) Then
							RetVal = Value
						Else
							RetVal = "\" + Value
						End If

					End If

				End If

			Catch ex As Exception

			End Try

			Return RetVal

		End Function

		Public Shared Function RemoveDirSep(Value As String) As String

			Dim RetVal As String = String.Empty

			Try

				If Value IsNot Nothing Then
					Value = Value.Trim
					If Value <> "" Then
						' Strips every trailing backslash: "C:\a\\" becomes "C:\a", and an input
						' made only of backslashes gives an empty string.
						If Value.EndsWith("\"c) Then
							Dim iLen As Integer = 0
							Do
								iLen += 1
								RetVal = Value.Substring(0, (Value.Length - iLen))
							Loop While RetVal.EndsWith("\"c)
						Else
							RetVal = Value
						End If
					End If
				End If

			Catch ex As Exception

			End Try

			Return RetVal

		End Function

		Public Shared Function RemoveEndDirSep(Value As String) As String

			' Same behaviour as RemoveDirSep.
			Dim RetVal As String = String.Empty

			Try

				If Value IsNot Nothing Then
					Value = Value.Trim
					If Value <> "" Then
						If Value.EndsWith("\"c) Then
							Dim iLen As Integer = 0
							Do
								iLen += 1
								RetVal = Value.Substring(0, (Value.Length - iLen))
							Loop While RetVal.EndsWith("\"c)
						Else
							RetVal = Value
						End If
					End If
				End If

			Catch ex As Exception

			End Try

			Return RetVal

		End Function

		Public Shared Function RemoveStartDirSep(Value As String) As String

			Dim RetVal As String = String.Empty

			Try

				If Value IsNot Nothing Then

					Value = Value.Trim

					If Value <> "" Then
						Dim iLen As Integer = 0
						' Strips every leading backslash, so the UNC form "\\srv\x" becomes
						' "srv\x".
						If Value.StartsWith("\"c) Then
							Do
								iLen += 1
								RetVal = Value.Substring(iLen)
							Loop While RetVal.StartsWith("\"c)
						Else
							RetVal = Value
						End If

					End If
				End If

			Catch ex As Exception

			End Try

			Return RetVal

		End Function

#End Region

		''' <summary>
		''' Ouvre un sélecteur de dossier et retourne le chemin choisi.
		''' </summary>
		''' <param name="Canceled">true si il y a eu un cancel, false sinon.</param>
		Public Shared Function FindPath(ByRef Canceled As Boolean, Title As String, Optional InputPath As String = "C:\") As String

			' If the dialog doesn't return True, the starting path is returned and Canceled is
			' set, so callers must check Canceled to tell a choice from a cancel.
			Dim RetVal As String = InputPath

			Dim PathPicker As New FolderPicker
			PathPicker.Title = Title
			PathPicker.ForceFileSystem = False
			PathPicker.InputPath = InputPath

			Dim Result As Boolean = PathPicker.ShowDialog(Nothing, False)

			If Result = True Then
				RetVal = PathPicker.ResultPath
			End If
			Canceled = Not Result

			PathPicker = Nothing
			Return RetVal

		End Function

	End Class

End Namespace
