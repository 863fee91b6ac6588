' Adds parameters to the family document that is active in Revit. It uses the same
' CFImportParameter dialog with OnlyFamilyFile set to True, checks the parameters folder and the
' optional profile file, and then runs the assigner in one transaction. The change is left in the
' open document and not saved. OpenDialog must run before ImportParametersToFamily, which reads
' the fields it fills. The import and error counts are read from m_Assigner afterwards, and
' reasons for stopping go to MessageManager.MessageBuff.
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
#Region "CmdAddParametersToFamily"
''' <summary>
''' Manual transaction mode: ImportParametersToFamily opens the only Transaction itself.
''' </summary>
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.NoCommandData)>
Public Class CmdAddParametersToFamily
    Implements IExternalCommand, IExternalCommandAvailability

    Private m_app As Autodesk.Revit.ApplicationServices.Application
    Private m_doc As Document
    Private m_AddinVersion As String
    Private m_DirAssembly As String
    Private m_DefRootPath As String                             ' Le chemin Root par défaut (Documents) 
    Private m_DefFullPath As String                             ' Le chemin par défaut (Mes Documents\Paramètres)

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
    ''' Stays Nothing until ImportParametersToFamily passes its document checks. Execute reads its
    ''' counters only after a Succeeded import.
    ''' </summary>
    Private m_Assigner As FamilyParameterAssigner

    Friend ReadOnly Property Assigner() As FamilyParameterAssigner
        Get
            Return m_Assigner
        End Get
    End Property

    ''' <summary>
    ''' Cancelled and Failed are handled alike: the buffered messages are shown only if there are
    ''' any. An exception, including one rethrown from the transaction, is returned as Failed with
    ''' its text in Message.
    ''' </summary>
    Public Function Execute(ByVal CommandData As Autodesk.Revit.UI.ExternalCommandData, ByRef Message As String, ByVal Elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute
        Dim uiapp As UIApplication = CommandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        m_doc = uidoc.Document
        m_app = uiapp.Application
        m_AddinVersion = m_app.VersionNumber
        Dim dresult As DialogResult
        Dim ImportResult As Result
        MessageManager.MessageBuff = New StringBuilder

        Try
            ImportResult = Result.Cancelled
            dresult = OpenDialog(uiapp)
            If dresult = Windows.Forms.DialogResult.OK Then
                ImportResult = ImportParametersToFamily()
                Select Case ImportResult
                    Case Result.Succeeded

                        ' Builds two pairs of lines from the assigner counters, for example "4
                        ' paramètre(s) de famille…", then "1 Erreur(s)", then the shared counts.
                        TaskDialog.Show("Importe des paramètres", m_Assigner.ImportCount.ToString + " paramètre(s) de famille ont été importé(s) avec succès !." & vbCrLf &
                                        m_Assigner.ErrorCount.ToString + " Erreur(s)" & vbCrLf & vbCrLf &
                                        m_Assigner.ImportSharedCount.ToString + " paramètre(s) partagé(s) ont été importé(s) avec succès !." & vbCrLf &
                                        m_Assigner.ErrorSharedCount.ToString + " Erreur(s)")

                        Return ImportResult

                    Case Result.Cancelled, Result.Failed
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
        ' Reached only if the import returns something other than Succeeded, Cancelled or Failed.
        Return Result.Succeeded

    End Function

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
    ''' A shorter version of the batch checks: only the parameters folder and the optional profile
    ''' file are checked. There is no families folder, no file count and no confirmation.
    ''' </summary>
    Private Function OpenDialog(ByVal uiapp As UIApplication) As DialogResult
        Dim dresult As DialogResult = DialogResult.OK

        m_DirAssembly = Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location)
        m_DefRootPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)      ' Mes Documents
        m_DefFullPath = Path.Combine(m_DefRootPath, "Paramètres")          ' Mes Documents\Paramètres

        If dresult = Windows.Forms.DialogResult.OK Then
            Dim CF As New Gravity.Win.Parameter.CFImportParameter(m_AddinVersion)
            ' True tells the shared dialog it is used for the single active family.
            CF.OnlyFamilyFile = True

            Dim hwnd As IntPtr = uiapp.MainWindowHandle
            Dim mWindow As New Gravity.WIN.Common.WindowHandle(hwnd)
            CF.ShowDialog(mWindow)
            dresult = CF.DialogResult
            If CF.DialogResult = Windows.Forms.DialogResult.OK Then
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

            End If
            CF.Dispose()
            CF = Nothing
        End If

        ' On vérifie si le dossier des "Fichiers paramètres" existe ?.
        If dresult = Windows.Forms.DialogResult.OK Then
            ' A missing folder lets the user browse from My Documents. An empty result from a
            ' cancelled browse fails the second check.
            If Not Directory.Exists(m_PathParametersFiles) Then
                m_PathParametersFiles = GetFolder(Environment.SpecialFolder.Personal, "Paramètres")
                If Not Directory.Exists(m_PathParametersFiles) Then
                    dresult = Windows.Forms.DialogResult.Cancel
                    MessageManager.MessageBuff.Append("Le dossier [" & m_PathParametersFiles & "] contenant les fichiers paramètres n'existe pas !." & vbCrLf)
                End If
            End If
        End If

        ' The profile file has no browse fallback; if it is missing, the command stops.
        If dresult = Windows.Forms.DialogResult.OK And m_IsOtherProfilName Then
            If Not File.Exists(m_OtherParameterFullFileName) Then
                dresult = Windows.Forms.DialogResult.Cancel
                MessageManager.MessageBuff.Append("Le Fichier paramètre [" & m_OtherParameterFullFileName & "] n'existe pas !." & vbCrLf)
            End If
        End If


        Return dresult
    End Function


    ''' <summary>
    ''' Works on m_doc as set in Execute, the active document. The null and family checks repeat
    ''' what IsCommandAvailable ensures.
    ''' </summary>
    Private Function ImportParametersToFamily() As Result
        Dim result As Result

        result = Result.Succeeded

        If m_doc Is Nothing Then
            result = Result.Cancelled
            MessageManager.MessageBuff.Append("Aucun documents disponibles !. " & vbCrLf)
        End If

        If result = Result.Succeeded Then
            If Not m_doc.IsFamilyDocument Then
                result = Result.Cancelled
                MessageManager.MessageBuff.Append("Le document actif n'est pas une famille !." & vbCrLf)
            End If
        End If

        If result = Result.Succeeded Then

            m_Assigner = New FamilyParameterAssigner(m_app, m_doc)
            With m_Assigner
                ' Unlike the batch command, this one also passes the profile flag and its file.
                ' Both parameter names come from that file, for example "D:\Profils\x.txt" gives
                ' "x.txt" and the full path.
                .IsOtherProfilName = m_IsOtherProfilName
                If m_IsOtherProfilName Then
                    .OtherParameterFullFileName = m_OtherParameterFullFileName
                    .ParameterFileName = Path.GetFileName(m_OtherParameterFullFileName)
                    .ParameterFullFileName = m_OtherParameterFullFileName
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
            If Assigner.LoadParametersFromFile(m_PathParametersFiles) Then
                ' If AddParameters returns False, the transaction is never committed. Disposing a
                ' started, uncommitted transaction at End Using rolls it back.
                Using trans As New Transaction(m_doc)
                    Try
                        trans.Start("Importe des paramètres")

                        If Assigner.AddParameters(m_ImportFamilyParameters, m_ImportSharedParameters) Then

                            trans.Commit()


                        Else

                            result = Result.Failed
                        End If


                    Catch ex As Exception
                        ' The exception is rethrown after the rollback, and Execute turns it into
                        ' Failed.
                        trans.RollBack()
                        result = Result.Failed
                        Throw ex
                    End Try
                End Using
            Else
                ' Loading failed. Nothing is added to the buffer here, so Execute shows a dialog
                ' only if the assigner itself wrote a message.
                result = Result.Failed
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Same browser as in the batch command: the path is returned only when CP is False after
    ''' FindPath, otherwise String.Empty.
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
