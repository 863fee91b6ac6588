' Imports the PE-HD piping routing preferences from a named XML file into the active project.
' Execute checks preconditions, then checks family validity and may cancel on the user's choice.
' When the user asks for the invalid-family list, it can also open a document that ImportsUtils
' provides. The parse then runs through RoutingPreferencePipeBuilder with a
' FamilyLoadedIntoDocument handler filling ListFiles, the status is reported, and the dock page
' explorer is refreshed. Option Compare Text makes the string comparison in Execute
' case-insensitive.
Option Compare Text

Imports System.Collections.Generic
Imports System.IO
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Events
Imports Autodesk.Revit.UI
Imports Gravity.API.FamilyBrowser
Imports Gravity.WIN.Common.FilesFolders
Imports Gravity.WPF

'---------------------------------------------------------------------------------------------------------------
<TransactionAttribute(TransactionMode.Manual)>
Public Class CmdImportPEHD
    Implements IExternalCommand
    Implements IExternalCommandAvailability
    '---------------------------------------------------------------------------------------------------------------
    'Title of the TaskDialog
    Private Const TitleDialog As String = "Importe le Système de canalisation PE-HD"

    ''' <summary>
    ''' Holds the paths of families loaded during this import; it is reset at each run before the
    ''' handler is attached, so OnFamilyLoaded never meets a null list.
    ''' </summary>
    Dim ListFiles As List(Of String)

    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        '...code
        Dim uiApp As UIApplication = commandData.Application
        Dim doc As Document = uiApp.ActiveUIDocument.Document
        Dim addinVersion As String = uiApp.Application.VersionNumber

        Dim importUtils As New ImportsUtils(doc.Application, "Gravity PE-HD.routingPreferences.xml", TitleDialog)

        '1. Addin check existing or other preconditions here
        If (Not importUtils.ControlBeforeImport(doc, addinVersion, TitleDialog)) Then
            ' A precondition failure cancels before anything is shown or changed.
            Return Result.Cancelled
        End If

        '2.1. Get all family valid
        Dim AllFamilyValid As Boolean = importUtils.GetAllFamiliesValid()
        If (AllFamilyValid = False) Then
            '2.2. Warning request to customer to load family
            Dim taskDialogAsk As TaskDialog = New TaskDialog(TitleDialog)
            Dim dialogResult As TaskDialogResult = TaskDialogueUtility.ShowImportDialog(taskDialogAsk, TitleDialog)
            '2.3.
            Select Case dialogResult
                Case TaskDialogResult.CommandLink1
                Case TaskDialogResult.CommandLink2
                    '2.4. request to user: open invalid families list
                    If (Not taskDialogAsk.VerificationText Is Nothing AndAlso taskDialogAsk.WasVerificationChecked) Then
                        '2.5. Display all family invalid
                        importUtils.ListFamiliesValidity(uiApp)
                        ' After the list is shown, a non-empty OpenDocument path is opened and
                        ' made the active document, and the command then returns Cancelled.
                        If importUtils.OpenDocument <> String.Empty Then
                            uiApp.OpenAndActivateDocument(importUtils.OpenDocument)
                        End If
                    End If
                    Return Result.Cancelled
            End Select
        End If

        Try
            ListFiles = New List(Of String)()

            'Ajout d'une instruction pour implémenter /Chargement des familles automatique
            AddHandler uiApp.Application.FamilyLoadedIntoDocument, New EventHandler(Of Autodesk.Revit.DB.Events.FamilyLoadedIntoDocumentEventArgs)(AddressOf OnFamilyLoaded)

            ' Unlike the other import commands, this one does not refresh the active view before
            ' the status report.
            Dim status As ImportSytemStatus = New RoutingPreferencePipeBuilder(doc, addinVersion).ParseAllPipingPoliciesFromXml(uiApp, importUtils.RoutingPreferenceBuilderDoc)
            '5. Show list of families are loaded and valid
            importUtils.ShowListValidFamilies(uiApp, status)
        Catch ex As RoutingPreferenceDataException
            '4. System preference is invalid
            TaskDialogueUtility.ShowErrorDialog(TitleDialog,
                        "Une erreur c'est produite lors de l'importation des préférences de routage Gravity !.",
                        ex)
            ' Returning here skips both the status report and the explorer refresh.
            Return Result.Failed
        Finally

            'NEW 2017.04.08 Suppression permet de ne pas charger les Parametres partagées.
            RemoveHandler uiApp.Application.FamilyLoadedIntoDocument, AddressOf OnFamilyLoaded
        End Try

        '-----------------------------------------------
        '...Actualiser les données
        Dim WinPageExplorer = DockPageExplorer.DockPageExplorerClass
        ' The refresh runs only after a successful parse and only if an explorer instance is set.
        If (Not WinPageExplorer Is Nothing) Then
            WinPageExplorer.RefreshDatas()
        End If
        '-----------------------------------------------

        Return Result.Succeeded
    End Function

    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        '...code
        If (Not applicationData.ActiveUIDocument Is Nothing) Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        End If
        Return False
    End Function

    ''' <summary>
    ''' Builds FamilyPath joined with FamilyName plus ".rfa"; for example, "Lib" and "Bride" give
    ''' "Lib\Bride.rfa".
    ''' </summary>
    Private Sub OnFamilyLoaded(sender As Object, e As Autodesk.Revit.DB.Events.FamilyLoadedIntoDocumentEventArgs)
        Dim familyName As String = e.FamilyName
        Dim familyPath As String = e.FamilyPath

        ListFiles.Add(Path.Combine(familyPath, familyName & ".rfa"))
    End Sub

End Class
