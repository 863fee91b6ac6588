' Revit external command that imports Gravity routing preferences into the active project from an
' XML file chosen in a WPF window. It checks MEP and pipe types, lets the user pick the file,
' loads it with DTD processing off, validates it against the builder schema, and then builds
' piping policies from it. The collected family list is written to ListValidFamilies.xml in the
' support folder. After a successful import, a summary dialog can open a family list window read
' back from that file. A RoutingPreferenceDataException ends the import with an error dialog and
' Failed.
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports System.Reflection
Imports System.IO
Imports System.Windows
Imports System.Xml
Imports System.Text

Imports Autodesk.Revit.DB.Events
Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.FilesFolders
Imports Gravity.WPF.RoutingPreference
Imports System.Windows.Interop

<Autodesk.Revit.Attributes.Transaction(Autodesk.Revit.Attributes.TransactionMode.Manual)> _
Public Class CmdReadPreferencesDialog
	Implements IExternalCommand
	' For TaskDialog
	Const TitleDialog As String = "Dialogue Lit les préférences de routage Gravity"

    ''' <summary>
    ''' Recreated on each Execute before the import, then serialized to ListValidFamilies.xml.
    ''' </summary>
    Private ListFiles As List(Of String)

    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

		Dim uiApp As UIApplication = commandData.Application
		Dim document As Document = uiApp.ActiveUIDocument.Document
		Dim revitVersion As String = uiApp.Application.VersionNumber
		Dim dir As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
		Dim PathSupportGravity = FileFolderAppUtils.GetCommonApplicationDataPath(revitVersion)
		Dim pathUserSupportGravity = FileFolderAppUtils.GetApplicationDataPath(revitVersion)

		' Gives the shared message buffer a fresh StringBuilder for this run.
		MessageManager.MessageBuff = New StringBuilder()
		' Prepared up front. It is shown only after a successful import, and its verification
		' checkbox decides whether the family list window opens.
		Dim dlg1 As TaskDialog = InitTaskDialog()

		If (Not CsRoutingValidation.ValidateMep(commandData.Application.Application)) Then
			CsRoutingValidation.MepWarning()
			Return Result.Succeeded
		End If

		'Check if there are pipes defined. Warn the user and do not start the PrefWiz if pipes do not exist
		If (Not CsRoutingValidation.ValidatePipesDefined(commandData.Application.ActiveUIDocument.Document)) Then
			CsRoutingValidation.PipesDefinedWarning()
			Return Result.Succeeded
		End If


		Dim RoutingPreferencePath As String = String.Empty
        Dim XmlRoutingPreference As XDocument
        Dim SupportFolder As String
        ' The folder where ListValidFamilies.xml is written after the import.
        SupportFolder = PreferencesPathUtils.GetPathRoutingPreference(revitVersion)

        Dim win_choose_routing_pref As Gravity.WPF.RoutingPreference.MainWindow = New Gravity.WPF.RoutingPreference.MainWindow()

        Dim helper As New System.Windows.Interop.WindowInteropHelper(win_choose_routing_pref) With {
            .Owner = uiApp.MainWindowHandle
        }
        win_choose_routing_pref.ShowDialog()
        If (win_choose_routing_pref.DialogResult = True) Then
            ' The file path joins the view model's current support folder and the file name the
            ' user chose.
            RoutingPreferencePath = Path.Combine(win_choose_routing_pref.vm.SupportCurrentPath, win_choose_routing_pref.vm.XmlRoutingPreferenceFileName)
        Else
            Return Result.Cancelled
        End If

        win_choose_routing_pref = Nothing


        If (File.Exists(RoutingPreferencePath)) Then

            Using streamReader = New StreamReader(RoutingPreferencePath)
                ' DTD processing is ignored and no resolver is set, so loading cannot pull in
                ' external entities or other files.
                Dim xmlReader = New XmlTextReader(streamReader) With {
                    .DtdProcessing = DtdProcessing.Ignore,
                    .XmlResolver = Nothing
                }
                XmlRoutingPreference = XDocument.Load(xmlReader)
            End Using

            Dim errorMessage As String = String.Empty

            ' A failed schema check ends with Succeeded after a message, whereas a missing file
            ' ends with Failed.
            If (Not SchemaValidationHelper.ValidateRoutingPreferenceBuilderXml(XmlRoutingPreference, errorMessage)) Then
                TaskDialog.Show("Préférences de routage Gravity", "Le fichier XML n'est pas un document XML de Préférences de routage Gravity valide." & vbCrLf & "Veuillez vérifier RoutingPreferenceBuilderData.xsd." & vbCrLf & errorMessage)
                Return Result.Succeeded
            End If
        Else
			TaskDialog.Show("Préférences de routage Gravity", "Le fichier XML " & RoutingPreferencePath & " est introuvable !." & vbCrLf & "Veuillez vérifier le dossier du fichier.")
            Return Result.Failed
        End If

        Try
            ListFiles = New List(Of String)
            ' The handler is attached before parsing and detached in Finally, so it stays
            ' subscribed only during the import, even when parsing throws.
            AddHandler uiApp.Application.FamilyLoadedIntoDocument, AddressOf OnFamilyLoaded
            ' This local named Result hides the Result enum inside the Try block. The Catch block
            ' is outside that scope, so its Return Result.Failed still refers to the enum.
            Dim Result = (New RoutingPreferencePipeBuilder(document, revitVersion)).ParseAllPipingPoliciesFromXml(uiApp, XmlRoutingPreference)


            Dim ImportedFilesList = Path.Combine(SupportFolder, "ListValidFamilies.xml")
            ' Any previous list file is deleted before the new one is written.
            If (File.Exists(ImportedFilesList)) Then
                File.Delete(ImportedFilesList)
            End If

            SerializeList.SerializeObject(ListFiles, ImportedFilesList)

            If Result = ImportSytemStatus.Success Then

                ' The verification checkbox state is read only after this call returns.
                TaskDialogueUtility.ShowTaskDialog(dlg1, ListFiles)


                If (dlg1.VerificationText IsNot Nothing AndAlso dlg1.WasVerificationChecked) Then
                    Try
                        ' The family window is non-modal and topmost. It opens only if the list
                        ' file exists, and it reads the names back from disk rather than from
                        ' ListFiles.
                        Dim wnd = New Gravity.WPF.ListFamilies()

                        Dim helper_readfamilies = New System.Windows.Interop.WindowInteropHelper(wnd) With {
                            .Owner = uiApp.MainWindowHandle
                        }

                        With wnd
                            .Topmost = True
                            If (File.Exists(ImportedFilesList)) Then

                                Dim ListFilesInSupportGRAVITY = New List(Of String)

                                SerializeList.Deserialize(ListFilesInSupportGRAVITY, ImportedFilesList)

                                .LoadFamilies(ListFilesInSupportGRAVITY)

                                .Show()
                            End If
                        End With
                    Catch DataException As RoutingPreferenceDataException
                        ' Errors here go through this class's own ShowErrorDialog, and the command
                        ' still continues to the refresh and returns Succeeded.
                        ShowErrorDialog(TitleDialog, "Une erreur c'est produite lors de l'affichage des familles importées !.", DataException)
                    End Try
                End If
            End If

            ' The null-conditional call refreshes the family browser only when its shared instance
            ' exists.
            Gravity.API.FamilyBrowser.DockPageExplorer.DockPageExplorerClass?.RefreshDatas()

        Catch DataException As RoutingPreferenceDataException
            ShowErrorDialog(TitleDialog, "Une erreur c'est produite lors de l'importation des préférences de routage Gravity !.", DataException)
            Return Result.Failed
        Finally
            RemoveHandler uiApp.Application.FamilyLoadedIntoDocument, AddressOf OnFamilyLoaded
        End Try

        Return Result.Succeeded
    End Function

    Private Sub ShowErrorDialog(title As String, message As String, DataException As RoutingPreferenceDataException)

        ' Turning off TitleAutoPrefix keeps the title exactly as passed. The exception's source
        ' and message go in the expandable section.
        Dim dlgError As New TaskDialog(title) With {
                .MainInstruction = message,
                .ExpandedContent = "Source : " & DataException.Source & vbCrLf & "Message : " & DataException.Message,
                .TitleAutoPrefix = False,
                .MainIcon = TaskDialogIcon.TaskDialogIconError
            }
        dlgError.Show()
    End Sub

    Private Sub OnFamilyLoaded(sender As Object, e As FamilyLoadedIntoDocumentEventArgs)
    End Sub

    Private Function InitTaskDialog() As TaskDialog
        ' Ok is the only button and the default. VerificationText adds the checkbox that Execute
        ' reads to decide whether to open the family list.
        Dim dlg1 As New TaskDialog("Importation des préférences de routage Gravity") With {
            .Title = "Importation des préférences de routage Gravity",
            .MainInstruction = "Les préférences de routage ont été importées avec succès.",
            .MainIcon = TaskDialogIcon.TaskDialogIconInformation,
            .VerificationText = "Voir le rapport des importations de familles...",
            .CommonButtons = TaskDialogCommonButtons.Ok,
            .[DefaultButton] = TaskDialogResult.Ok
        }

        Return dlg1
    End Function

End Class
