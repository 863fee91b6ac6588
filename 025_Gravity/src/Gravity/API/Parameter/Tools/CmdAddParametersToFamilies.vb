' Adds parameters in bulk to every family file listed by the import dialog. OpenDialog shows
' CFImportParameter, copies the user's choices into the fields, and checks the folders, the
' optional profile file, the file count and a final Yes/No confirmation. Only then does Execute
' call ImportParametersToFamilies, which opens each family in turn, adds the parameters in its own
' transaction, then saves and closes it. Every reason for stopping is appended to the shared
' MessageManager.MessageBuff, which Execute clears at the start and shows at the end; any buffered
' text makes the import report Cancelled. Option Compare Text makes the string comparisons in this
' file case-insensitive.
Option Compare Text
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Gravity.API.Parameter.Tools
Imports System.IO
Imports System.Text
Imports System.Environment
Imports System
Imports System.Reflection
Imports System.Windows.Forms

Namespace Gravity.API.Parameter.Tools
#Region "CmdAddParametersToFamilies"
''' <summary>
''' Manual transaction mode means the command must open its own Transaction on each document it
''' changes. The class is both the command and its availability check.
''' </summary>
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.NoCommandData)>
Public Class CmdAddParametersToFamilies
    Implements IExternalCommand, IExternalCommandAvailability

    Private m_app As Autodesk.Revit.ApplicationServices.Application
    ''' <summary>
    ''' Starts as the command's active document, then is reassigned to each family opened by the
    ''' batch loop.
    ''' </summary>
    Private m_doc As Document
    Private m_AddinVersion As String
    Private m_DirAssembly As String
    Private m_DefRootPath As String                             ' Le chemin Root par défaut (Documents) 
    Private m_DefFullPath As String                             ' Le chemin par défaut (Mes Documents\AutoParameter_Families)

    ''' <summary>
    ''' Filled by the dialog and used three ways: to reject an empty selection, in the confirmation
    ''' question, and as the denominator of the success dialog.
    ''' </summary>
    Private m_FamiliesFilesCount As Integer                     ' Le nombre des "Fichiers familles"
    ''' <summary>
    ''' The batch loop works on this array from the dialog as given; the folder is not scanned again
    ''' here.
    ''' </summary>
    Private m_FamiliesFilesInfo As FileInfo()                   ' Les informations des "Fichiers familles"
    Private m_IncludeSubFolders As Boolean                      ' Inclure les Sous-dossiers
    Private m_PathFamiliesFiles As String                       ' Le chemin des "Fichiers familles"
    Private m_PathParametersFiles As String                     ' Le chemin des "Fichiers paramètres"

    Private m_ParameterFileName As String                       ' Le nom du fichier "Paramètres" avec extension 
    Private m_ParameterFullFileName As String                   ' Le fichier "Paramètres spécifique" 
    Private m_OtherParameterFullFileName As String              ' Le fichier "Paramètres" spécifique
    Private m_SharedFileName As String                          ' Le nom du fichier "Paramètres partagés" avec extension
    Private m_SharedFullFileName As String                      ' Le fichier "Paramètres partagés"

    Private m_ImportSharedParameters As Boolean
    Private m_ImportFamilyParameters As Boolean
    Private m_ListGroup As List(Of String)
    Private m_GroupChecked As New List(Of Integer)
    Private m_GroupCheckedItem As New List(Of String)
    Private m_LastProfilParameter As String

    Private m_IsOtherProfilName As Boolean
    ''' <summary>
    ''' Counts families that were committed and saved, for example 5 in "5 Fichiers sur 5".
    ''' </summary>
    Private m_DocSaved As Integer


    Private Const DEFAULT_FOLDER_AUTOPARAMETER As String = "AutoParameter_Families"

    ''' <summary>
    ''' Clears the message buffer, runs the dialog and, on OK, the import. A success shows the
    ''' saved-file count; a cancel shows any buffered reasons. Any exception from either step is
    ''' returned to Revit as Failed, with its text in Message.
    ''' </summary>
    Public Function Execute(ByVal CommandData As Autodesk.Revit.UI.ExternalCommandData, ByRef Message As String, ByVal Elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute
        Dim uiapp As UIApplication = CommandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        m_doc = uidoc.Document
        m_app = uiapp.Application
        m_AddinVersion = m_app.VersionNumber
        Dim dresult As DialogResult
        Dim ImportResult As Result
        ' A fresh buffer is needed each run, because the import decides its result from the
        ' buffer's length.
        MessageManager.MessageBuff = New StringBuilder

        Try
            ' Preset so that a dialog closed without OK, or failing a check, returns Cancelled.
            ImportResult = Result.Cancelled
            dresult = OpenDialog(uiapp)
            If dresult = Windows.Forms.DialogResult.OK Then
                ImportResult = ImportParametersToFamilies(m_FamiliesFilesInfo)
                Select Case ImportResult
                    Case Result.Succeeded
                        Dim m_frmDialog As TaskDialog = New TaskDialog("Importe des paramètres")

                        m_frmDialog.MainIcon = TaskDialogIcon.TaskDialogIconInformation
                        m_frmDialog.MainInstruction = "Les paramètres ont été importés avec succès !." & vbCrLf &
                                                        String.Format("{0} Fichiers sur {1}", m_DocSaved, m_FamiliesFilesCount)
                        m_frmDialog.Show()
                        Return ImportResult

                    Case Result.Cancelled
                        If (MessageManager.MessageBuff.ToString() <> String.Empty) Then
                            TaskDialog.Show("Importe des paramètres", MessageManager.MessageBuff.ToString())
                        End If
                        Return ImportResult

                End Select
            Else
                If (MessageManager.MessageBuff.ToString() <> String.Empty) Then
                    TaskDialog.Show("Importe des paramètres", MessageManager.MessageBuff.ToString())
                End If
                Return ImportResult

            End If
        Catch Ex As Exception
            Message = Ex.Message
            Return Result.Failed
        End Try

        ' Reached only if the import returns neither Succeeded nor Cancelled;
        ' ImportParametersToFamilies returns only those two.
        Return Result.Succeeded


    End Function

    ''' <summary>
    ''' Revit calls this to enable the command. The batch works on files chosen in the dialog, but
    ''' the command still requires an active family document.
    ''' </summary>
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As Autodesk.Revit.DB.CategorySet) As Boolean Implements Autodesk.Revit.UI.IExternalCommandAvailability.IsCommandAvailable

        ' Typically, you need an active document for most operations
        If applicationData.ActiveUIDocument IsNot Nothing Then
            ' The command is only available when the active document is a family document
            Return applicationData.ActiveUIDocument.Document.IsFamilyDocument
        End If

        ' By default, the command is not available if there's no active document
        Return False

    End Function

    ''' <summary>
    ''' The checks run in a fixed order: parameters folder, profile file, families folder, file
    ''' count, then confirmation. Each check runs only while the result is still OK, and a failed
    ''' check turns it into Cancel and appends its reason to the message buffer.
    ''' </summary>
    Private Function OpenDialog(ByVal uiapp As UIApplication) As DialogResult
        ' Starts as OK so the dialog block below always runs.
        Dim dresult As DialogResult = DialogResult.OK
        Dim RootFolder As Environment.SpecialFolder
        RootFolder = Environment.SpecialFolder.Personal

        m_DirAssembly = Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location)
        m_DefRootPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)      ' Mes Documents
        m_DefFullPath = Path.Combine(m_DefRootPath, DEFAULT_FOLDER_AUTOPARAMETER)          ' Mes Documents\AutoParameter_Families

        If dresult = Windows.Forms.DialogResult.OK Then
            Dim CF As New Gravity.Win.Parameter.CFImportParameter(m_AddinVersion)
            ' Set to False here for the batch; CmdAddParametersToFamily sets it to True on the
            ' same dialog.
            CF.OnlyFamilyFile = False
            Dim hwnd As IntPtr = uiapp.MainWindowHandle
            ' Wraps Revit's main window handle so it can be passed as the owner of the modal
            ' dialog.
            Dim mWindow As New Gravity.WIN.Common.WindowHandle(hwnd)
            CF.ShowDialog(mWindow)
            dresult = CF.DialogResult
            ' Fields are filled only on OK. After a cancel they keep their previous values, but
            ' every later check is skipped.
            If CF.DialogResult = Windows.Forms.DialogResult.OK Then
                m_PathFamiliesFiles = CF.PathFamiliesFiles
                m_PathParametersFiles = CF.PathParametersFiles
                m_ParameterFileName = CF.ParameterFileName
                m_ParameterFullFileName = CF.ParameterFullFileName
                m_OtherParameterFullFileName = CF.OtherParameterFullFileName

                m_IsOtherProfilName = CF.IsOtherProfilName

                m_SharedFileName = CF.SharedFileName
                m_SharedFullFileName = CF.SharedFullFileName
                m_ImportFamilyParameters = CF.ImportFamilyParameters
                m_ImportSharedParameters = CF.ImportSharedParameters
                m_ListGroup = CF.ListGroup

                m_GroupChecked = CF.GroupChecked
                m_GroupCheckedItem = CF.GroupCheckedItem
                m_FamiliesFilesCount = CF.FamiliesFilesCount
                ' This list is what ImportParametersToFamilies enumerates.
                m_FamiliesFilesInfo = CF.FamiliesFilesInfo
                m_IncludeSubFolders = CF.IncludeSubFolders
            End If
            ' Disposed only after every value has been read from it.
            CF.Dispose()
            CF = Nothing

        End If

        ' On vérifie si le dossier des "Fichiers paramètres" existe ?.
        If dresult = Windows.Forms.DialogResult.OK Then
            ' A missing folder lets the user browse from My Documents. GetFolder returns an empty
            ' string when the browse is not accepted, and that fails the second Directory.Exists
            ' check.
            If Not Directory.Exists(m_PathParametersFiles) Then
                m_PathParametersFiles = GetFolder(Environment.SpecialFolder.Personal, "Paramètres")
                If Not Directory.Exists(m_PathParametersFiles) Then
                    dresult = Windows.Forms.DialogResult.Cancel
                    MessageManager.MessageBuff.Append("Le dossier [" & m_PathParametersFiles & "] contenant les fichiers paramètres n'existe pas !." & vbCrLf)
                End If
            End If
        End If

        ' Only when the other profile is chosen must its file exist, and there is no browse
        ' fallback for it. Both operands of And are plain Booleans, so evaluating both has no side
        ' effect.
        If dresult = Windows.Forms.DialogResult.OK And m_IsOtherProfilName Then
            If Not File.Exists(m_OtherParameterFullFileName) Then
                dresult = Windows.Forms.DialogResult.Cancel
                MessageManager.MessageBuff.Append("Le Fichier paramtère [" & m_OtherParameterFullFileName & "] n'existe pas !." & vbCrLf)
            End If
        End If

        ' On vérifie si le dossier contenant les "Fichiers familles" existe ?.
        If dresult = Windows.Forms.DialogResult.OK Then
            ' Same browse fallback as for the parameters folder, rooted at My Documents through
            ' RootFolder.
            If Not Directory.Exists(m_PathFamiliesFiles) Then
                m_PathFamiliesFiles = GetFolder(RootFolder, "Familles")
                If Not Directory.Exists(m_PathFamiliesFiles) Then
                    dresult = Windows.Forms.DialogResult.Cancel
                    MessageManager.MessageBuff.Append("Le dossier [" & m_PathFamiliesFiles & "] contenant les fichiers familles n'existe pas !." & vbCrLf)
                End If
            End If
        End If

        If dresult = Windows.Forms.DialogResult.OK Then
            ' An empty selection cancels, and the message says whether subfolders were included.
            If m_FamiliesFilesCount = 0 Then
                dresult = Windows.Forms.DialogResult.Cancel
                If m_IncludeSubFolders Then
                    MessageManager.MessageBuff.Append("Aucun fichier de famille existe dans le dossier et sous-dossiers " & m_PathFamiliesFiles & vbCrLf)
                Else
                    MessageManager.MessageBuff.Append("Aucun fichier de famille existe dans le dossier " & m_PathFamiliesFiles & vbCrLf)
                End If
            End If
        End If

        If dresult = Windows.Forms.DialogResult.OK Then
            ' The default button is No (Button2), so pressing Enter cancels. Answering No cancels
            ' without any message, so Execute shows no dialog.
            If MessageBox.Show(String.Format("Voulez-vous vraiment importer des parmatères dans {0} Fichiers", m_FamiliesFilesCount), "Importe des paramètres", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                dresult = Windows.Forms.DialogResult.Cancel
            End If
        End If


        Return dresult
    End Function



    ''' <summary>
    ''' Opens each family file, imports the parameters in one transaction, then saves and closes it.
    ''' Returns Cancelled once any file is rejected or any message was buffered.
    ''' </summary>
    Private Function ImportParametersToFamilies(ByVal Files As FileInfo()) As Result
        Dim result As Result
        Dim ListSelectedFiles As New List(Of String)

        result = Result.Succeeded
        ' Kept so the error handler never closes the document the user had open when the command
        ' started.
        Dim activeDoc As Document = m_doc

        Try
            ' Once result becomes Cancelled, later iterations open nothing. The read-only check
            ' still runs for every file, though, and adds a message for each read-only one.
            For Each FamilyFile As FileInfo In Files

                ' Checked on the file attributes before opening, so a read-only family is never
                ' loaded.
                If FamilyFile.IsReadOnly Then
                    result = Result.Cancelled
                    MessageManager.MessageBuff.Append("Fichier famille : " & FamilyFile.FullName & " est en lecture seule. Impossible d'ajouter des paramètres." & vbCrLf)
                End If
                Dim filePath As String = FamilyFile.FullName
                ' m_doc is replaced by each opened family, so from here on it no longer refers to
                ' the document captured in Execute.
                If result = Result.Succeeded Then
                    m_doc = m_app.OpenDocumentFile(filePath)
                End If


                If result = Result.Succeeded Then
                    ' A file that opens but is not a family is closed at once, without changes.
                    If Not m_doc.IsFamilyDocument Then
                        result = Result.Cancelled
                        m_doc.Close()
                        MessageManager.MessageBuff.Append("Document : " & filePath.ToString() & " n'est pas un document famille." & vbCrLf)
                    End If
                End If

                If result = Result.Succeeded Then

                    ' A new assigner is made for each family, and all settings are copied into it
                    ' again.
                    Dim paramAssigner As New FamilyParameterAssigner(m_app, m_doc)
                    With paramAssigner
                        ' Both branches set the same full name. In the other-profile mode, only
                        ' the file name is cut down to its last part, for example "C:\P\a.txt"
                        ' becomes "a.txt".
                        If m_IsOtherProfilName Then
                            .ParameterFileName = Path.GetFileName(m_ParameterFileName)
                            .ParameterFullFileName = m_ParameterFullFileName
                        Else
                            .ParameterFileName = m_ParameterFileName
                            .ParameterFullFileName = m_ParameterFullFileName
                        End If

                        .SharedFileName = m_SharedFileName
                        .SharedFullFileName = m_SharedFullFileName
                        .ListGroup = m_ListGroup
                        .GroupChecked = m_GroupChecked
                        .GroupCheckedItem = m_GroupCheckedItem

                        .ImportFamilyParameters = m_ImportFamilyParameters
                        .ImportSharedParameters = m_ImportSharedParameters
                    End With

                    ' Charger les paramètres du fichier famille
                    If paramAssigner.LoadParametersFromFile(m_PathParametersFiles) Then
                        ' One transaction per family. It must be committed before Save, since a
                        ' document cannot be saved while a transaction is open.
                        Using trans As New Transaction(m_doc)
                            trans.Start("Importe des paramètres")
                            If paramAssigner.AddParameters(m_ImportFamilyParameters, m_ImportSharedParameters) Then

                                trans.Commit()

                                ' m_DocSaved is incremented only after the save and close succeed.
                                m_doc.Save()
                                m_doc.Close()
                                m_DocSaved += 1

                            Else

                                ' The family is closed unsaved, so its file on disk keeps its
                                ' previous content.
                                trans.RollBack()
                                m_doc.Close()
                                MessageManager.MessageBuff.Append("Impossible d'ajouter des paramètres à " & filePath.ToString() & "." & vbCrLf)
                            End If
                        End Using

                    Else

                        ' Loading failed before any transaction started, so the family is closed
                        ' unchanged.
                        m_doc.Close()
                        MessageManager.MessageBuff.Append("Impossible de charger les paramètres à partir de fichiers de paramètres." & vbCrLf)
                    End If
                End If

            Next

        Catch ex As Exception
            ' An exception ends the whole loop, and the remaining files are not processed.
            MessageManager.MessageBuff.Append("Erreur : " & vbCrLf & ex.Message)
            ' Closes the family that was open when the error hit, without saving. It is skipped
            ' when m_doc is still the command's own document, or when m_doc is no longer valid
            ' because it was already closed.
            If m_doc IsNot Nothing AndAlso m_doc IsNot activeDoc AndAlso m_doc.IsValidObject Then
                m_doc.Close(False)
            End If
        End Try

        ' Any buffered text, including read-only notices, turns the whole run into Cancelled.
        If MessageManager.MessageBuff.Length > 0 Then
            result = Result.Cancelled
        End If


        Return result
    End Function

    ''' <summary>
    ''' Shows a folder browser titled "Recherche le dossier des " plus FolderFind, starting at the
    ''' given special folder. The chosen path is returned only when CP is False after the call;
    ''' otherwise it returns String.Empty.
    ''' </summary>
    Private Function GetFolder(ByVal RootFolder As Environment.SpecialFolder, ByVal FolderFind As String) As String
        Dim result As String = String.Empty
        Dim CP As Boolean
        Dim RootFullPath As String
        Dim m_param As String = FolderFind
        Dim prompt As String = "Recherche le dossier des " & m_param

        RootFullPath = Environment.GetFolderPath(RootFolder)

        Dim path = Gravity.WIN.Common.FilesFolders.FileFolderWinUtils.FindPath(CP, prompt, RootFullPath)

        If CP = False Then
            result = path
        End If

        Return result
    End Function



End Class

#End Region

End Namespace
