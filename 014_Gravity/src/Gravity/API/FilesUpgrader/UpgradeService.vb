' Opens each file listed in the upgrader window in Revit and saves it under the target folder,
' reporting progress per item. UpgradeFiles drives the loop. For each list item it checks the
' read-only flag and cancellation, calls ProceedUpgrade, turns the returned status into a French
' status text and log line, and updates the item and the progress bar. ProceedUpgrade opens the
' document, purges schemas through PurgeHoldSchema, saves it to the target path, and adds backup
' files found by GetBackupFiles to a list shared across the run. After the loop the user may be
' asked to delete those backups.
Option Compare Text
Imports System.ComponentModel
Imports System.IO
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Events
Imports Autodesk.Revit.Exceptions
Imports Autodesk.Revit.UI
Imports Gravity.API.DataExtention
Imports Gravity.API.FilesUpgrader.MVVM
Imports Xceed.Wpf.AvalonDock
Imports Xceed.Wpf.AvalonDock.Controls
Imports System.Threading.Tasks
Imports System.Windows
Imports System.Windows.Controls.Primitives
Imports Gravity.API.FilesUpgrader.ImageExtention
Imports Xceed.Wpf.AvalonDock.Themes
Imports System.Windows.Controls

Namespace Global.Gravity.API.FilesUpgrader
Public Class UpgradeService
    Public Sub New(CmdData As ExternalCommandData)
        m_CmdData = CmdData
    End Sub

    ''' <summary>
    ''' Returns the number of items that ended as AppError or CorruptModel. It writes directly to
    ''' the window's controls and pumps messages with DoEvents, so it has to run on the UI thread.
    ''' </summary>
    Public Function UpgradeFiles(Vm As ViewModel) As Integer
        Dim IncrementalErrors As Integer = 0

        Dim FilesForDeletion As New List(Of String)
        Vm.IsUpdated = False
        Vm.UpgradeProcess = True
        ' The target folder is created even when the list is empty.
        If Not Directory.Exists(Vm.FolderCible) Then Directory.CreateDirectory(Vm.FolderCible)
        Vm.UpdateProgressBar(0)
        Vm.SetElements(System.Windows.Visibility.Visible)

        With Vm.WndFilesUpgrader.CtrlProgressBar
            .Minimum = 0
            ' Maximum equals the item count, and the value passed to UpdateProgressBar runs from 1
            ' to that count, one step per item.
            .Maximum = Vm.WndFilesUpgrader.LwList.Items.Count
            .Value = 0
        End With

        ' With no items, no log file is created and the loop is skipped, but the flags and
        ' progress reset below still run.
        If Vm.WndFilesUpgrader.LwList.Items.Count > 0 Then
            ' CreateText overwrites any UpgraderLog.txt left in the target folder by an earlier
            ' run.
            Dim objWriter As StreamWriter = File.CreateText(Path.Combine(Vm.FolderCible, "UpgraderLog.txt"))

            Try

                For i As Integer = 0 To Vm.WndFilesUpgrader.LwList.Items.Count - 1

                    Dim item As FamilyItem = Vm.WndFilesUpgrader.LwList.Items(i)
                    Vm.UpdateListView(i, False)
                    Dim SourceFileName As String = item.FileFullName

                    item.Img = Resources.Resources.State.ToImageSource

                    Vm.StatusFile = "Traitement de " & SourceFileName & "..."
                    Vm.UpdateProgressBar(i + 1)

                    ' Subfolders are mirrored by swapping the source folder text for the target
                    ' folder. For example, with source Src and target Out, Src\sub\f.rfa maps to
                    ' Out\sub\f.rfa. String.Replace changes every occurrence and is case-sensitive
                    ' even under Option Compare Text.
                    Dim targetPath As String = SourceFileName.Replace(Vm.FolderSource, Vm.FolderCible)
                    Dim dirTo As String = System.IO.Path.GetDirectoryName(targetPath)
                    If Not Directory.Exists(dirTo) Then
                        Directory.CreateDirectory(dirTo)
                    End If
                    Dim Status As String = "..." 'Status of treatment
                    Dim ErrMsg As String = String.Empty 'the error message
                    Dim OtherInfo As String = String.Empty
                    Dim ErasedSchema As Integer = 0
                    If Not IsFileReadOnly(SourceFileName) Then
                        ' Cancellation is checked only before each writable item, so the file in
                        ' progress always finishes first. On cancel the current item is not
                        ' logged, and the code after the loop still runs.
                        If Vm.Canceled Then
                            Vm.Status = "Mise à niveau annulée par l'utilisateur !..."
                            Vm.StatusFile = "Mise à niveau annulée par l'utilisateur !"
                            Vm.OtherInfos = ""
                            Vm.UpdateListView(i, True)
                            Exit For
                        End If

                        Dim UpgradeStatus As UpgradeStatus = UpgradeStatus.None
                        ' With SelectCase on, only items in DataFamiliesSelected are processed;
                        ' the rest stay None and show as ignored. With SelectCase off, every item
                        ' is processed. The two conditions exclude each other, so ProceedUpgrade
                        ' runs at most once per item.
                        If Me.IsSelected(Vm.DataFamiliesSelected, item) And Vm.SelectCase Then
                            UpgradeStatus = Me.ProceedUpgrade(SourceFileName, targetPath, Vm.NotBackupFile, Vm.OverrideFile, ErasedSchema, ErrMsg, FilesForDeletion)
                        End If
                        If Not Vm.SelectCase Then
                            UpgradeStatus = Me.ProceedUpgrade(SourceFileName, targetPath, Vm.NotBackupFile, Vm.OverrideFile, ErasedSchema, ErrMsg, FilesForDeletion)
                        End If

                        ' Only AppError and CorruptModel add to the returned count; FileError is
                        ' shown on the item but not counted.
                        Select Case UpgradeStatus
                            Case Gravity.API.FilesUpgrader.MVVM.UpgradeStatus.None
                                Status = String.Format("Ignoré...")

                            Case Gravity.API.FilesUpgrader.MVVM.UpgradeStatus.Success
                                ' The shown path replaces the source folder with "..\" to keep it
                                ' short.
                                Vm.StatusFile = SourceFileName.Replace(Vm.FolderSource, "..\") & "  > mis à niveau..."
                                Status = String.Format(" > a été mis à niveau...")
                                If ErasedSchema > 0 Then
                                    OtherInfo = String.Format("({0} Schema(s) supprimé(s))", ErasedSchema)
                                End If
                            Case Gravity.API.FilesUpgrader.MVVM.UpgradeStatus.AppError
                                Status = " > a une Erreur : " & ErrMsg
                                IncrementalErrors = IncrementalErrors + 1
                            Case Gravity.API.FilesUpgrader.MVVM.UpgradeStatus.FileError
                                Status = " > a une Erreur"
                            Case Gravity.API.FilesUpgrader.MVVM.UpgradeStatus.CorruptModel
                                Status = " > est ou semble corrompu : " & ErrMsg
                                IncrementalErrors = IncrementalErrors + 1
                        End Select

                        item.Status = Status
                        ' Items that were not upgraded keep their old path, format and extra
                        ' info.
                        If UpgradeStatus = UpgradeStatus.Success Then
                            item.OtherInfos = OtherInfo
                            item.FilePath = dirTo
                            item.RvtFormat = Vm.AddInVersion

                        End If
                    Else
                        item.Status = "Lecture seule..."
                        item.Img = Resources.Resources.Smile_red.ToImageSource
                    End If
                    ' Each line is flushed at once, so the log keeps finished entries if a later
                    ' item throws and ends the run.
                    objWriter.WriteLine(SourceFileName & Status & " *** >" & OtherInfo)
                    objWriter.Flush()
                    ' DoEvents lets pending window messages run between files, so list and
                    ' progress updates appear and user input such as cancelling is processed.
                    System.Windows.Forms.Application.DoEvents()
                Next

                Vm.UpdateListView(0, True)

                Vm.SetElements(System.Windows.Visibility.Collapsed)
                If Not Vm.Canceled Then Vm.Status = "..."
            Catch ex As Exception
                MessageBox.Show("Une Erreur c'est produite lors de la mise à niveau !." & vbCrLf & vbCrLf & ex.Message, "Upgrade", MessageBoxButton.OK, MessageBoxImage.Error)
            Finally
                ' Close the file
                objWriter.Close()
            End Try
        End If
        Vm.UpgradeProcess = False
        Vm.IsUpdated = True
        Vm.UpdateProgressBar(0)
        System.Windows.Forms.Application.DoEvents()
        ' Deletion is offered only when NotBackupFile and MsgDeletionList are both set and backups
        ' were collected. A file that fails to delete is skipped, and the remaining files are
        ' still tried.
        If Vm.NotBackupFile And Vm.MsgDeletionList Then
            If FilesForDeletion.Count > 0 Then
                If MessageBox.Show("Voulez-vous supprimer les fichiers de sauvegarde ?" & vbCrLf & String.Format("{0} Fichier(s)", FilesForDeletion.Count) & vbCrLf & vbCrLf,
                                   "Suppression des fichiers de sauvegarde",
                                    MessageBoxButton.YesNo, MessageBoxImage.Question) = MessageBoxResult.Yes Then
                    For Each fileName In FilesForDeletion
                        Try
                            If File.Exists(fileName) Then
                                File.Delete(fileName)
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                End If
            End If
        End If
        Return IncrementalErrors
    End Function

    Private m_CmdData As ExternalCommandData

    Private Function IsFileReadOnly(FilePath As String) As Boolean
        ' GetAttributes throws when the path is missing, and that exception ends the run through
        ' the catch in UpgradeFiles.
        Return (IO.File.GetAttributes(FilePath) And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly
    End Function

    ''' <summary>
    ''' Failures while opening return CorruptModel or FileError, with the message in ErrMsg.
    ''' Failures after opening return AppError. The Finally block closes the document without saving
    ''' whenever it is still open.
    ''' </summary>
    Private Function ProceedUpgrade(SourceFile As String, TargetFile As String, NotBackup As Boolean, OverrideFile As Boolean, ByRef ErasedSchema As Integer, ByRef ErrMsg As String, ByRef FilesForDeletion As List(Of String)) As Gravity.API.FilesUpgrader.MVVM.UpgradeStatus

        Dim Status As UpgradeStatus = Gravity.API.FilesUpgrader.MVVM.UpgradeStatus.Success
        Dim UiApp As UIApplication = m_CmdData.Application
        Dim Doc As Document = Nothing
        Try
            Doc = UiApp.Application.OpenDocumentFile(SourceFile)
        Catch ex As Autodesk.Revit.Exceptions.CorruptModelException
            ErrMsg = ex.Message
            Status = Gravity.API.FilesUpgrader.MVVM.UpgradeStatus.CorruptModel
            Return Status
        Catch ex As Exception
            Status = Gravity.API.FilesUpgrader.MVVM.UpgradeStatus.FileError
            ErrMsg = ex.Message
            Return Status
        End Try

        Try
            Dim saveOptions As SaveAsOptions
            Dim file_extension As String = System.IO.Path.GetExtension(SourceFile)
            Select Case file_extension
                Case ".rvt", ".rfa", ".rte"
                Case Else
            End Select

            ' Schemas are purged before SaveAs, so the removal is part of the saved copy.
            ' ErasedSchema is set by reference even if the save later fails.
            ErasedSchema = PurgeHoldSchema(Doc)

            saveOptions = New SaveAsOptions()
            ' Limits Revit to one backup beside the target, which is the .0001 file that NotBackup
            ' deletes below.
            saveOptions.MaximumBackups = 1
            ' Overwriting is enabled only when OverrideFile is set and the target exists.
            ' Otherwise SaveAs onto an existing target fails, and the item is reported as
            ' AppError.
            If OverrideFile And File.Exists(TargetFile) Then
                saveOptions.OverwriteExistingFile = True
                Doc.SaveAs(TargetFile, saveOptions)
            Else  'file not loaded just saved
                saveOptions.OverwriteExistingFile = False
                Doc.SaveAs(TargetFile, saveOptions)
            End If

            ' Doc is cleared after a normal close, so the Finally block does not close it a second
            ' time.
            Doc.Close()
            Doc.Dispose()
            Doc = Nothing
            ' Every backup found goes to FilesForDeletion, even the .0001 file that NotBackup
            ' removes next. UpgradeFiles therefore checks File.Exists before each deletion.
            Dim ListBackupFiles As List(Of String) = Me.GetBackupFiles(TargetFile)
            FilesForDeletion.AddRange(ListBackupFiles)
            System.Windows.Forms.Application.DoEvents()

            ' File.Delete does nothing when the .0001 file is absent, since its folder exists
            ' after SaveAs.
            If NotBackup Then
                File.Delete(Path.Combine(Path.GetDirectoryName(TargetFile),
                            Path.GetFileNameWithoutExtension(TargetFile) & ".0001" & Path.GetExtension(TargetFile)))
            End If
            Return Gravity.API.FilesUpgrader.MVVM.UpgradeStatus.Success

        Catch ex As Autodesk.Revit.Exceptions.InvalidOperationException
            ErrMsg = ex.Message
            Return Gravity.API.FilesUpgrader.MVVM.UpgradeStatus.AppError
        Catch ex As Exception
            Status = Gravity.API.FilesUpgrader.MVVM.UpgradeStatus.AppError
            ErrMsg = ex.Message
        Finally
            If Doc IsNot Nothing Then
                Doc.Close(False)
                Doc.Dispose()
                Doc = Nothing
            End If
        End Try
        Return Status

    End Function

    Private Function PurgeHoldSchema(Doc As Document) As Integer

        CsSchemaUtils.ListSchemaRgy()

        Dim ErasedSchema As Integer = 0
        ' Schemas are erased only in editable, non-workshared documents; otherwise the count stays
        ' 0.
        If Not Doc.IsReadOnly And Not Doc.IsWorkshared Then
            ErasedSchema = ErasedSchema + CsSchemaUtils.EraseHoldSchemaAndAllEntities(Doc, False)
        End If
        Return ErasedSchema

    End Function

    Private Function IsSelected(SelectedItems As System.Collections.IList, Item As FamilyItem) As Boolean
        ' Contains relies on the list's equality test, so an item counts as selected only when the
        ' selection holds that item or one equal to it.
        Return SelectedItems.Contains(Item)
    End Function

    ''' <summary>
    ''' Probes name.0001.ext through name.0009.ext, then name.0010.ext through name.0020.ext, and
    ''' keeps those that exist. For example, Door.rfa yields Door.0003.rfa if present. The zero
    ''' prefix shrinks from "000" to "00" so the number stays four digits, and numbers above 20 are
    ''' not checked.
    ''' </summary>
    Private Function GetBackupFiles(FileName As String) As List(Of String)
        Dim ListBackupFiles As New List(Of String)
        ' List Backup Files
        For i As Integer = 1 To 9
            Dim Filepart As String = Path.Combine(Path.GetDirectoryName(FileName),
                                                           Path.GetFileNameWithoutExtension(FileName) & ".000" & i.ToString & Path.GetExtension(FileName))
            If File.Exists(Filepart) Then ListBackupFiles.Add(Filepart)
        Next
        For i As Integer = 10 To 20
            Dim Filepart As String = Path.Combine(Path.GetDirectoryName(FileName),
                                                           Path.GetFileNameWithoutExtension(FileName) & ".00" & i.ToString & Path.GetExtension(FileName))
            If File.Exists(Filepart) Then ListBackupFiles.Add(Filepart)
        Next
        Return ListBackupFiles
    End Function

    Private Async Function ProceedUpgradeAsync(SourceFile As String, TargetFile As String, NotBackup As Boolean, OverrideFile As Boolean) As Task(Of Gravity.API.FilesUpgrader.MVVM.UpgradeStatus)

        Dim Status As UpgradeStatus = Gravity.API.FilesUpgrader.MVVM.UpgradeStatus.Success
        Await Task.Yield
        Return Status
    End Function
End Class
End Namespace
