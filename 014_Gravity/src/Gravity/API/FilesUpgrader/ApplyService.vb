' Shared command handlers for the files-upgrader window. Each one takes the view model, reads or
' changes its folders, filters and item list, and returns True on success. FindFiles drives the
' main path: FindRvtFiles gathers .rfa, .rvt and .rte paths from FolderSource according to the
' type flags, and AddFindFileItem turns each path into a FamilyItem in DataFamilies. FileInUse is
' checked before a file's structured storage is opened for its thumbnail and format. Most handlers
' rethrow errors, but OpenFolderCible and CreateFolderCible show a message box and return False.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Interop
Imports Gravity.API.FilesUpgrader.ImageExtention
Imports System.Windows
Imports System.Windows.Controls
Imports Gravity.WIN.Common.FilesFolders

Imports Gravity.Win.OleStorage.StructuredStorage

Namespace Gravity.API.FilesUpgrader
Public Class ApplyService
#Region "Methods Ribbon"
    Public Shared Function SetPreferences(Vm As MVVM.ViewModel) As Boolean
        Try
            ' The dialog is owned by the upgrader window and is seeded with the current
            ' PurgeSchema value.
            Dim frm As PreferenceDialog = New PreferenceDialog()
            frm.Owner = Vm.WndFilesUpgrader
            frm.PurgeSchema = Vm.PurgeSchema
            ' GetValueOrDefault treats a Nothing result as False, so the value is copied back only
            ' when the dialog returns True.
            If frm.ShowDialog().GetValueOrDefault() Then
                Vm.PurgeSchema = frm.PurgeSchema
            End If
            Return True

        Catch exE As Exception
            ' A bare Throw rethrows the exception with its original stack trace, so the caller
            ' decides how to report it.
            Throw
        End Try
    End Function
    Public Shared Function CloseWindow(Vm As MVVM.ViewModel) As Boolean
        Try
            Return True

        Catch exE As Exception
            Throw
        End Try
    End Function
#End Region
#Region "Methods Source"
    Public Shared Function FindFolderSource(Vm As MVVM.ViewModel) As Boolean
        ' FindPath receives the common application data Gravity folder and "C:\" as its starting
        ' paths.
        Dim sLastVersion As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Gravity")
        Try
            Dim bisFind As Boolean = False
            Dim sFolder As String = FileFolderWinUtils.FindPath(bisFind, sLastVersion, "C:\")
            If Not bisFind Then Vm.FolderSource = sFolder
            Return True
        Catch exE As Exception
            Throw
        End Try
    End Function
    Public Shared Function OpenFolderSource(Vm As MVVM.ViewModel) As Boolean
        Try
            ' Unlike OpenFolderCible, a failure to start Explorer is rethrown here instead of
            ' shown in a message box.
            Process.Start("Explorer.exe", Vm.FolderSource)
            Return True
        Catch exE As Exception
            Throw
        End Try
    End Function
#End Region
#Region "Methods Cible"
    Public Shared Function FindFolderCible(Vm As MVVM.ViewModel) As Boolean
        Dim sLastVersion As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Gravity")
        Try
            Dim bisFind As Boolean = False
            Dim sFolder As String = FileFolderWinUtils.FindPath(bisFind, sLastVersion, "C:\")
            If Not bisFind Then Vm.FolderCible = sFolder
            Return True
        Catch exE As Exception
            Throw
        End Try
    End Function
    Public Shared Function OpenFolderCible(Vm As MVVM.ViewModel) As Boolean
        Try
            Process.Start("Explorer.exe", Vm.FolderCible)
            Return True
        Catch exE As Exception
            ' No Return runs on this path, so the function returns the default False after the
            ' message.
            System.Windows.MessageBox.Show(exE.Message, "OpenFolderCible", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Function
    Public Shared Function CreateFolderCible(Vm As MVVM.ViewModel) As Boolean
        Try
            Dim sFolder = Vm.FolderCible
            If Not Directory.Exists(Vm.FolderCible) Then
                ' FolderCible briefly takes FolderSource's value so that the later assignment back
                ' to sFolder is a change of value.
                Vm.FolderCible = Vm.FolderSource
                Directory.CreateDirectory(sFolder)
                Vm.FolderCible = sFolder
                ' The TextBox binding is made to reread FolderCible so the field shows the folder
                ' just created.
                Dim exp = Vm.WndFilesUpgrader.ChpFolderCible.GetBindingExpression(TextBox.TextProperty)
                If exp IsNot Nothing Then
                    exp.UpdateTarget()
                End If
            End If

            Return True
        Catch exE As Exception
            System.Windows.MessageBox.Show(exE.Message, "CreateFolderCible", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Function
#End Region
#Region "Methods List"
    Public Shared Function SelectNone(Vm As MVVM.ViewModel) As Boolean
        Try
            Vm.WndFilesUpgrader.LwList.UnselectAll()
            Return True
        Catch exE As Exception
            Throw
        End Try
    End Function
    Public Shared Function SelectAll(Vm As MVVM.ViewModel) As Boolean
        Try
            Vm.WndFilesUpgrader.LwList.SelectAll()
            Return True
        Catch exE As Exception
            Throw
        End Try
    End Function
    Public Shared Function SelectInverse(Vm As MVVM.ViewModel) As Boolean
        Try
            ' The current selection is copied into a list first, because SelectAll and Remove
            ' below change SelectedItems while it is walked. For example, with A selected among A,
            ' B and C, SelectAll followed by removing A leaves B and C selected.
            Dim lst As List(Of FamilyItem) = Vm.WndFilesUpgrader.LwList.SelectedItems.Cast(Of FamilyItem).ToList()
            Vm.WndFilesUpgrader.LwList.SelectAll()
            For Each fi As FamilyItem In lst
                If Vm.WndFilesUpgrader.LwList.SelectedItems.Contains(fi) Then
                    Vm.WndFilesUpgrader.LwList.SelectedItems.Remove(fi)
                End If
            Next
            Return True
        Catch exE As Exception
            Throw
        End Try
    End Function
#End Region
#Region "Methods Upgrade"
    Public Shared Function UpgradeFiles(Vm As MVVM.ViewModel) As Boolean
        Try
            With Vm
                If .DataFamilies.Count > 0 Then
                    ' Every item is reset to the pending "..." status and the neutral icon. The
                    ' IDs, thumbnails and paths are left unchanged.
                    For Each fi As FamilyItem In .DataFamilies
                        fi.Status = "..."
                        fi.Img = Resources.Resources.Smile_N_32x32.ToImageSource
                    Next
                End If
            End With

            Return True
        Catch exE As Exception
            Throw
        End Try
    End Function


#End Region
#Region "Methods Find"
    Public Shared Function FindFiles(Vm As MVVM.ViewModel) As Boolean
        Try
            With Vm
                ' The wait message is set before the list is cleared and the search runs.
                .Status = "Veuillez patienter, recherche les fichiers..."
                .DataFamilies.Clear()
                Dim l As List(Of String) = FindRvtFiles(Vm)
                If l.Count > 0 Then
                    For Each s As String In l
                        AddFindFileItem(Vm, s, String.Empty)
                    Next
                End If

                ' Select Case True runs the first case that holds. An empty list is reported
                ' first; otherwise SelectCase chooses the message. For example, with 5 files and
                ' SelectCase False the status reads "5 fichier(s) trouvé(s), 5 seront mis à
                ' jour...".
                Select Case True
                    Case .DataFamilies.Count = 0
                        .Status = "Aucun fichier trouvé..."
                    Case .DataFamilies.Count >= 0 And .SelectCase = False
                        .Status = String.Format("{0} fichier(s) trouvé(s), {0} seront mis à jour...", .DataFamilies.Count)
                    Case .DataFamilies.Count >= 0 And .SelectCase = True
                        .Status = String.Format("{0} fichier(s) trouvé(s), Aucune sélection...", .DataFamilies.Count)
                End Select

            End With

            Return True
        Catch exE As Exception
            Throw
        End Try
    End Function
#End Region
#Region "Methods End form "
    Public Shared Function Apply(Vm As MVVM.ViewModel) As Boolean
        Try
            Vm.SetRegValues()
            Return True
        Catch exE As Exception
            Throw
        End Try
    End Function
    Public Shared Function Canceled(Vm As MVVM.ViewModel) As Boolean
        Try
            Vm.Canceled = True
            Return True
        Catch exE As Exception
            Throw
        End Try
    End Function
    Public Shared Function SaveToRegistre(Vm As MVVM.ViewModel) As Boolean
        Try
            Vm.SetRegValues()
            Return True
        Catch exE As Exception
            Throw
        End Try
    End Function
#End Region
#Region "Methods Private"

    ''' <summary>
    ''' Find Revit files in source folder (depend source filters)
    ''' </summary>
    Private Shared Function FindRvtFiles(Vm As MVVM.ViewModel) As List(Of String)
        Dim lstFiles As New List(Of String)
        Dim lstFilesOut As New List(Of String)

        ' Each enabled type adds its own search in order (.rfa, then .rvt, then .rte), each
        ' honouring IncludeSubFolder.
        If Vm.TypeRFA Then lstFiles.AddRange(FileFolderWinUtils.GetRevitFiles(Vm.FolderSource, "*.rfa", Vm.IncludeSubFolder))
        If Vm.TypeRVT Then lstFiles.AddRange(FileFolderWinUtils.GetRevitFiles(Vm.FolderSource, "*.rvt", Vm.IncludeSubFolder))
        If Vm.TypeRTE Then lstFiles.AddRange(FileFolderWinUtils.GetRevitFiles(Vm.FolderSource, "*.rte", Vm.IncludeSubFolder))

        If Vm.OverrideFile Then
            ' With OverrideFile set, every found file is kept, including those that already exist
            ' in the target.
            lstFilesOut = lstFiles
        Else
            If lstFiles.Count > 0 Then
                For Each f As String In lstFiles
                    ' The target path is built by swapping the source folder for the target
                    ' folder. For example, source C:\A and target C:\B turn C:\A\x.rfa into
                    ' C:\B\x.rfa, and the file is kept only if that copy does not exist.
                    If Not File.Exists(f.Replace(Vm.FolderSource, Vm.FolderCible)) Then
                        lstFilesOut.Add(f)
                    End If
                Next

            End If
        End If

        Return lstFilesOut
    End Function


    Private Shared Sub AddFindFileItem(Vm As MVVM.ViewModel, FullFileName As String, Status As String)
        Dim fi As FamilyItem = New FamilyItem
        ' A file that cannot be opened exclusively is listed with a placeholder thumbnail, the
        ' Upload icon and format "Inconnu", without reading its storage.
        If FileInUse(FullFileName) Then

            fi.Thumbnail = Resources.Resources.Smile_N_32x32.ToImageSource
            fi.Img = Resources.Resources.Upload.ToImageSource
            fi.FileFullName = FullFileName
            fi.FileName = Path.GetFileName(FullFileName)
            fi.FilePath = Path.GetDirectoryName(FullFileName)
            fi.RvtFormat = "Inconnu"
            fi.Status = "*** (En cours d'utilisation) ***"
        Else
            Dim structuredStorage As Storage = New Storage(FullFileName)
            ' When the storage cannot be initialised, the item is still added but marked
            ' unreadable, so every path returned by the search appears in the list.
            If structuredStorage.IsInitialized Then
                Dim infoBasic As String = structuredStorage.BasicInfo.ToString()
                fi.Thumbnail = structuredStorage.ThumbnailImage.GetPreviewAsImage().ToImageSource
                fi.Img = Resources.Resources.Smile_N_32x32.ToImageSource
                fi.FileFullName = FullFileName
                fi.FileName = Path.GetFileName(FullFileName)
                fi.FilePath = Path.GetDirectoryName(FullFileName)
                fi.RvtFormat = structuredStorage.BasicInfo.Format
                fi.Status = "..."
            Else
                fi.Thumbnail = Resources.Resources.Smile_N_32x32.ToImageSource
                fi.Img = Resources.Resources.Upload.ToImageSource
                fi.FileFullName = FullFileName
                fi.FileName = Path.GetFileName(FullFileName)
                fi.FilePath = Path.GetDirectoryName(FullFileName)
                fi.RvtFormat = "Inconnu"
                fi.Status = "*** (Fichier illisible) ***"
            End If
        End If

        Vm.DataFamilies.Add(fi)
    End Sub
    Private Shared Function FileInUse(sFile As String) As Boolean
        Dim bInUse As Boolean = False
        If File.Exists(sFile) Then
            Try
                ' Opening with FileShare.None succeeds only if no other handle is open on the
                ' file. The stream is closed at once, since only the attempt matters.
                Using fStream = New FileStream(sFile, FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)

                End Using

            Catch
                'the file is unavailable because it is:
                'still being written to
                'or being processed by another thread
                'or does not exist (has already been processed)
                bInUse = True
            End Try
        End If

        ' A file that does not exist is reported as not in use, because the open is only tried
        ' when File.Exists is True.
        Return bInUse
    End Function

#End Region
#Region "Methods Overload"

#End Region
End Class
End Namespace
