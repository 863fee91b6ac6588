' Shared command handlers for the upgrader window, each taking the ViewModel and working on its
' properties and on controls of its window WndFilesUpgrader. Folder handlers pick or open the
' source and target folders, selection handlers drive the list LwList, and FindFiles rebuilds
' DataFamilies by passing each path from FindRvtFiles to AddFindFileItem. Most handlers return
' True and rethrow failures unchanged, while OpenFolderCible and CreateFolderCible show the error
' in a message box and return Nothing, which a Boolean function turns into False.
Imports System.IO

Imports System.Windows.Data
Imports System.Windows.Controls

Imports Gravity.WIN.Common.FilesFolders.FileFolderWinUtils
Imports Gravity.API.FilesUpgrader.ImageExtention
Imports Gravity.API.FilesUpgrader.MVVM
Imports Gravity.API.FilesUpgrader.StructuredStorage

Public Class ApplyService

    ''' <summary>
    ''' The dialog is owned by the main window and seeded with the current values. ShowDialog
    ''' returns a nullable Boolean, so only an accepted dialog copies PurgeSchema and
    ''' MsgDeletionList back, and the function returns True even after a cancel.
    ''' </summary>
    Public Shared Function SetPreferences(ByVal Vm As ViewModel) As Boolean
        Try
            Dim frmPref = New PreferenceDialog With
                {
                    .Owner = Vm.WndFilesUpgrader,
                    .PurgeSchema = Vm.PurgeSchema,
                    .MsgDeletionList = Vm.MsgDeletionList
                }
            If frmPref.ShowDialog() Then
                Vm.PurgeSchema = frmPref.PurgeSchema
                Vm.MsgDeletionList = frmPref.MsgDeletionList
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Shared Function CloseWindow(ByVal Vm As ViewModel) As Boolean
        Try
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Shared Function FindFolderSource(ByVal Vm As ViewModel) As Boolean
        Try
            With Vm
                ' The picker starts in the Gravity folder under the common application data
                ' folder, with C:\ as the other path given to FindPath.
                Dim sSelectedFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Gravity")
                Dim isCanceled As Boolean = False
                Dim sFolder$ = FindPath(isCanceled, sSelectedFolder, "C:\")
                ' A cancelled picker leaves the previous FolderSource in place.
                If (Not isCanceled) Then .FolderSource = sFolder
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Shared Function OpenFolderSource(ByVal Vm As ViewModel) As Boolean
        Try
            With Vm
                System.Diagnostics.Process.Start("Explorer.exe", .FolderSource)
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same picker flow as FindFolderSource, but the chosen folder goes to FolderCible.
    ''' </summary>
    Public Shared Function FindFolderCible(ByVal Vm As ViewModel) As Boolean
        Try
            With Vm
                Dim sSelectedFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Gravity")
                Dim isCanceled As Boolean = False
                Dim sFolder$ = FindPath(isCanceled, sSelectedFolder, "C:\")
                If (Not isCanceled) Then .FolderCible = sFolder
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Shared Function OpenFolderCible(ByVal Vm As ViewModel) As Boolean
        Try
            With Vm
                System.Diagnostics.Process.Start("Explorer.exe", .FolderCible)
            End With
            Return True
        Catch ex As Exception
            ' A failure here is shown to the user instead of rethrown, and Nothing converts to
            ' False.
            System.Windows.MessageBox.Show(ex.Message, "OpenFolderCible", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error)
            Return Nothing
        End Try
    End Function

    Public Shared Function CreateFolderCible(ByVal Vm As ViewModel) As Boolean
        Try
            Dim sFolderCible = Vm.FolderCible
            ' An existing folder is left alone. The path is read into sFolderCible first so it
            ' survives the temporary change of FolderCible below.
            If Not Directory.Exists(Vm.FolderCible) Then
                ' Si le répertoire n'existe pas, utiliser le chemin sélectionner pour la création
                Vm.FolderCible = Vm.FolderSource
                ' Créer le répertoire et le sélectionner
                Directory.CreateDirectory(sFolderCible)
                Vm.FolderCible = sFolderCible
                ' Mise à jour du contrôle
                Dim b As BindingExpression = Vm.WndFilesUpgrader.ChpFolderCible.GetBindingExpression(TextBox.TextProperty)
                If (b IsNot Nothing) Then b.UpdateTarget()
            End If
            Return True
        Catch ex As Exception
            System.Windows.MessageBox.Show(ex.Message, "CreateFolderCible", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error)
            Return Nothing
        End Try
    End Function

    Public Shared Function SelectNone(ByVal Vm As ViewModel) As Boolean
        Try
            Vm.WndFilesUpgrader.LwList.UnselectAll()
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Shared Function SelectAll(ByVal Vm As ViewModel) As Boolean
        Try
            Vm.WndFilesUpgrader.LwList.SelectAll()
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Shared Function SelectInverse(ByVal Vm As ViewModel) As Boolean
        Try
            ' Sauvegarde des éléments sélectionnés
            Dim items = (From itemSelectionne In Vm.WndFilesUpgrader.LwList.SelectedItems.Cast(Of FamilyItem)()).ToList()
            ' Sélectionner tous les éléments
            Vm.WndFilesUpgrader.LwList.SelectAll()
            ' Désélection des éléments sélectionnés
            For Each itemSelectionne In items
                If Vm.WndFilesUpgrader.LwList.SelectedItems.Contains(itemSelectionne) Then Vm.WndFilesUpgrader.LwList.SelectedItems.Remove(itemSelectionne)
            Next
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Shared Function UpgradeFiles(ByVal Vm As ViewModel) As Boolean
        Try
            With Vm
                ' Every listed item gets the "..." status and the neutral image, and an empty list
                ' is left as is.
                If .DataFamilies.Count > 0 Then
                    ' Identifie chaque élément
                    For Each itemSelectionne In .DataFamilies
                        itemSelectionne.Status = "..."
                        itemSelectionne.Img = My.Resources.Resources.Smile_N_32x32.ToImageSource()
                    Next
                End If
            End With

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Shared Function FindFiles(ByVal Vm As ViewModel) As Boolean
        Try
            With Vm
                .Status = "Veuillez patienter, recherche les fichiers..."
                ' Clearing first makes a repeated search replace the earlier results instead of
                ' adding to them.
                .DataFamilies.Clear()
                Dim lFiles = FindRvtFiles(Vm)
                If lFiles.Count > 0 Then
                    For Each sFullNamefile In lFiles
                        AddFindFileItem(Vm, sFullNamefile, String.Empty)
                    Next
                End If

                ' Select Case True runs the first case that is True. An empty list gets the
                ' no-file message. Otherwise Count >= 0 always holds, so SelectCase alone picks
                ' the message: 3 files with SelectCase False gives "3 fichier(s) trouvé(s), 3
                ' seront mis à jour...".
                Select Case True
                    Case Is = (.DataFamilies.Count = 0)
                        .Status = "Aucun fichier trouvé..."
                    Case Is = (.DataFamilies.Count >= 0 And .SelectCase = False)
                        .Status = $"{.DataFamilies.Count} fichier(s) trouvé(s), {.DataFamilies.Count} seront mis à jour..."
                    Case Is = (.DataFamilies.Count >= 0 And .SelectCase = True)
                        .Status = $"{.DataFamilies.Count} fichier(s) trouvé(s), Aucune sélection..."
                End Select
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Shared Function Apply(ByVal Vm As ViewModel) As Boolean
        Try
            ' Apply and SaveToRegistre do the same thing, calling SetRegValues.
            Vm.SetRegValues()
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Shared Function Canceled(ByVal Vm As ViewModel) As Boolean
        Try
            Vm.Canceled = True
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Shared Function SaveToRegistre(ByVal Vm As ViewModel) As Boolean
        Try
            Vm.SetRegValues()
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

#Region "Method's"

    ''' <summary>
    ''' Paths are gathered under FolderSource for each enabled type in the order .rfa, .rvt, .rte,
    ''' searching subfolders when IncludeSubFolder is set, and are then filtered against the target
    ''' folder.
    ''' </summary>
    Private Shared Function FindRvtFiles(ByVal Vm As ViewModel) As List(Of String)
        Dim lFiles As New List(Of String)
        Dim lFilesOut As New List(Of String)

        If Vm.TypeRFA Then lFiles.AddRange(GetRevitFiles(Vm.FolderSource, "*.rfa", Vm.IncludeSubFolder))
        If Vm.TypeRVT Then lFiles.AddRange(GetRevitFiles(Vm.FolderSource, "*.rvt", Vm.IncludeSubFolder))
        If Vm.TypeRTE Then lFiles.AddRange(GetRevitFiles(Vm.FolderSource, "*.rte", Vm.IncludeSubFolder))

        ' With OverrideFile set, every found path is returned, and lFilesOut becomes the same list
        ' object as lFiles.
        If Vm.OverrideFile Then
            lFilesOut = lFiles
        Else
            If lFiles.Count > 0 Then
                ' The target path comes from replacing FolderSource with FolderCible in the full
                ' name. With source C:\In and target D:\Out, C:\In\Sub\a.rfa is checked as
                ' D:\Out\Sub\a.rfa and kept only if that file is absent. Replace is case sensitive
                ' and changes every occurrence.
                For Each sFullNamefile In lFiles
                    'Si fichier source absent du repertoire cible alors
                    If Not File.Exists(sFullNamefile.Replace(Vm.FolderSource, Vm.FolderCible)) Then
                        'Ajout du fichier à la liste de sortie
                        lFilesOut.Add(sFullNamefile)
                    End If
                Next
            End If
        End If

        Return lFilesOut
    End Function

    ''' <summary>
    ''' A file that FileInUse reports gets the in-use status, the Upload image and "Inconnu" as
    ''' format without being read. Any other file is opened as structured storage, and on success
    ''' its thumbnail and format come from its preview and basic info.
    ''' </summary>
    Private Shared Sub AddFindFileItem(ByVal Vm As ViewModel, ByVal FullFileName As String, ByVal Status As String)
        Dim item As New FamilyItem
        If FileInUse(FullFileName) Then
            'Renseignement de la liste des familles
            item.Thumbnail = My.Resources.Resources.Smile_N_32x32.ToImageSource()
            item.Img = My.Resources.Resources.Upload.ToImageSource
            item.FileFullName = FullFileName
            item.FileName = Path.GetFileName(FullFileName)
            item.FilePath = Path.GetDirectoryName(FullFileName)
            item.RvtFormat = "Inconnu"
            item.Status = "*** (En cours d'utilisation) ***"
        Else
            Dim oStorage As New Storage(FullFileName)
            item.FileFullName = FullFileName
            item.FileName = Path.GetFileName(FullFileName)
            item.FilePath = Path.GetDirectoryName(FullFileName)
            If oStorage.IsInitialized Then
                Dim s = oStorage.BasicInfo.ToString()
                'Renseignement de la liste des familles
                item.Thumbnail = oStorage.ThumbnailImage.GetPreviewAsImage().ToImageSource()
                item.Img = My.Resources.Resources.Smile_N_32x32.ToImageSource()
                item.RvtFormat = oStorage.BasicInfo.Format
                item.Status = "..."
            End If
        End If

        ' An item is added for every path. When the storage did not initialize, it carries its
        ' full name, name and folder, and FamilyItem's default values otherwise, so the upgrade
        ' reaches the file and reports it as corrupt.
        Vm.DataFamilies.Add(item)
    End Sub

    ''' <summary>
    ''' A file counts as in use when it exists but cannot be opened for reading with FileShare.None.
    ''' Any exception counts, so a denied access also reads as in use, while a missing file gives
    ''' False.
    ''' </summary>
    Private Shared Function FileInUse(ByVal sFile As String) As Boolean
        Dim bInUse As Boolean = False
        If System.IO.File.Exists(sFile) Then
            Try
                Using oFs As New System.IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
                End Using
            Catch
                bInUse = True
            End Try
        End If

        Return bInUse
    End Function

#End Region ' Method's

End Class
