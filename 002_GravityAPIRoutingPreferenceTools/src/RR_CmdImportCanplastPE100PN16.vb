' Holds two commands that import the PE-100 PN10 and PN16 routing preferences, each from its own
' XML named in the ImportsUtils constructor. Each Execute runs the ImportsUtils pre-check, and
' asks the user whether to continue when some families are invalid. On cancel with the
' verification box ticked, it lists validity and can open the document given by
' ImportsUtils.OpenDocument. Otherwise it parses the XML with RoutingPreferencePipeBuilder while a
' FamilyLoadedIntoDocument handler fills ListFiles. Unlike the other import commands, neither
' class refreshes the active view before the report.
Option Compare Text

Imports System.IO

Imports Autodesk.Revit
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB.Events

Imports Gravity.WPF.RoutingPreference
Imports Gravity.API.FamilyBrowser
Imports Gravity.API.Common
Imports Autodesk.Revit.DB.Electrical

''' <summary>
''' Manual mode means Revit opens no transaction around Execute, so model changes need transactions
''' of their own.
''' </summary>
<TransactionAttribute(TransactionMode.Manual)>
Public Class CmdImportPE100PN10
    Implements IExternalCommand, IExternalCommandAvailability

    Private Const TitleDialog As String = "Importe le Système de canalisation PE-100 PN10"

    Private ListFiles As List(Of String)

    ''' <summary>
    ''' Adds folder plus family name plus ".rfa", so "Lib" and "Bride" give "Lib\Bride.rfa".
    ''' ListFiles must exist first, and Execute creates it just before AddHandler.
    ''' </summary>
    Private Sub OnFamilyLoaded(sender As Object, e As Autodesk.Revit.DB.Events.FamilyLoadedIntoDocumentEventArgs)
        Dim status_ As Autodesk.Revit.DB.Events.RevitAPIPostEventStatus = e.Status
        Dim family_name = e.FamilyName
        Dim family_path = e.FamilyPath


        ListFiles.Add(Path.Combine(family_path, family_name & ".rfa"))
    End Sub

    Public Function Execute(commandData As ExternalCommandData,
                           ByRef message As String,
                           elements As ElementSet) As Autodesk.Revit.UI.Result Implements IExternalCommand.Execute
        Dim uiApp As UIApplication = commandData.Application
        Dim docR As Autodesk.Revit.DB.Document = uiApp.ActiveUIDocument.Document
        Dim versionApp = uiApp.Application.VersionNumber

        Dim impUtils As New ImportsUtils(docR.Application, "Gravity STALDER PE-100 PN10.routingPreferences.xml", TitleDialog)

        If Not impUtils.ControlBeforeImport(docR, versionApp, TitleDialog) Then Return Result.Cancelled

        If Not impUtils.GetAllFamiliesValid Then

            Dim dialog As New TaskDialog(TitleDialog)

            Dim resultsDialog = TaskDialogueUtility.ShowImportDialog(dialog, TitleDialog)

            ' CommandLink1 and any result other than CommandLink2 fall through to the import.
            ' CommandLink2 always returns Cancelled, possibly after opening another document.
            Select Case resultsDialog
                Case TaskDialogResult.CommandLink1
                Case TaskDialogResult.CommandLink2
                    If Not dialog.VerificationText Is Nothing Then
                        If dialog.WasVerificationChecked Then
                            impUtils.ListFamiliesValidity(uiApp)
                            ' With Option Compare Text, a Nothing string compares equal to
                            ' String.Empty, so a Nothing OpenDocument also skips the open.
                            If impUtils.OpenDocument <> String.Empty Then
                                uiApp.OpenAndActivateDocument(impUtils.OpenDocument)
                            End If
                        End If
                    End If
                    Return Result.Cancelled
                Case Else
            End Select

        End If

        Try
            ListFiles = New List(Of String)

            ' Attached inside Try so the Finally block removes it even if the parse throws.
            AddHandler uiApp.Application.FamilyLoadedIntoDocument, AddressOf OnFamilyLoaded

            Dim PipingImport = New Preferences.RoutingPreferencePipeBuilder(docR, versionApp)
            Dim importStatistics = PipingImport.ParseAllPipingPoliciesFromXml(uiApp, impUtils.RoutingPreferenceBuilderDoc)

            impUtils.ShowListValidFamilies(uiApp, importStatistics)

        Catch ex As RoutingPreferenceDataException
            TaskDialogueUtility.ShowErrorDialog(TitleDialog, "Une erreur c'est produite lors de l'importation des préférences de routage Gravity !.", ex)
            Return Result.Failed
        Finally
            RemoveHandler uiApp.Application.FamilyLoadedIntoDocument, AddressOf OnFamilyLoaded
        End Try
        ' Runs only on success, and the null-conditional skips it when no explorer instance
        ' exists.
        DockPageExplorer.DockPageExplorerClass?.RefreshDatas()


        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Enabled only when an open document exists and it is not a family document.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable

        If Not applicationData.ActiveUIDocument Is Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        End If

        Return False

    End Function

End Class

''' <summary>
''' Same flow as CmdImportPE100PN10, differing only in its title and its PN16 XML file name.
''' </summary>
<TransactionAttribute(TransactionMode.Manual)>
Public Class CmdImportPE100PN16
    Implements IExternalCommand, IExternalCommandAvailability

    Private Const TitleDialog As String = "Importe le Système de canalisation PE-100 PN16"

    Private ListFiles As List(Of String)

    ''' <summary>
    ''' Builds "Lib\Bride.rfa" from folder "Lib" and name "Bride", and requires ListFiles to have
    ''' been created by Execute.
    ''' </summary>
    Private Sub OnFamilyLoaded(sender As Object, e As Autodesk.Revit.DB.Events.FamilyLoadedIntoDocumentEventArgs)
        Dim status_ As Autodesk.Revit.DB.Events.RevitAPIPostEventStatus = e.Status
        Dim family_name = e.FamilyName
        Dim family_path = e.FamilyPath


        ListFiles.Add(Path.Combine(family_path, family_name & ".rfa"))
    End Sub

    Public Function Execute(commandData As ExternalCommandData,
                           ByRef message As String,
                           elements As ElementSet) As Autodesk.Revit.UI.Result Implements IExternalCommand.Execute
        Dim uiApp As UIApplication = commandData.Application
        Dim docR As Autodesk.Revit.DB.Document = uiApp.ActiveUIDocument.Document
        Dim versionApp = uiApp.Application.VersionNumber

        Dim impUtils As New ImportsUtils(docR.Application, "Gravity STALDER PE-100 PN16.routingPreferences.xml", TitleDialog)

        If Not impUtils.ControlBeforeImport(docR, versionApp, TitleDialog) Then Return Result.Cancelled

        If Not impUtils.GetAllFamiliesValid Then

            Dim dialog As New TaskDialog(TitleDialog)

            Dim resultsDialog = TaskDialogueUtility.ShowImportDialog(dialog, TitleDialog)

            ' Only CommandLink2 cancels, and every other result proceeds to the import.
            Select Case resultsDialog
                Case TaskDialogResult.CommandLink1
                Case TaskDialogResult.CommandLink2
                    If Not dialog.VerificationText Is Nothing Then
                        If dialog.WasVerificationChecked Then
                            impUtils.ListFamiliesValidity(uiApp)
                            ' A Nothing or empty OpenDocument skips opening, because under Option
                            ' Compare Text both compare equal to String.Empty.
                            If impUtils.OpenDocument <> String.Empty Then
                                uiApp.OpenAndActivateDocument(impUtils.OpenDocument)
                            End If
                        End If
                    End If
                    Return Result.Cancelled
                Case Else
            End Select

        End If

        Try
            ListFiles = New List(Of String)

            ' The handler is detached in Finally, so it never outlives this Execute call.
            AddHandler uiApp.Application.FamilyLoadedIntoDocument, AddressOf OnFamilyLoaded

            Dim PipingImport = New Preferences.RoutingPreferencePipeBuilder(docR, versionApp)
            Dim importStatistics = PipingImport.ParseAllPipingPoliciesFromXml(uiApp, impUtils.RoutingPreferenceBuilderDoc)

            impUtils.ShowListValidFamilies(uiApp, importStatistics)

        Catch ex As RoutingPreferenceDataException
            TaskDialogueUtility.ShowErrorDialog(TitleDialog, "Une erreur c'est produite lors de l'importation des préférences de routage Gravity !.", ex)
            Return Result.Failed
        Finally
            RemoveHandler uiApp.Application.FamilyLoadedIntoDocument, AddressOf OnFamilyLoaded
        End Try
        DockPageExplorer.DockPageExplorerClass?.RefreshDatas()


        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Returns False for family documents and when no document is open.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable

        If Not applicationData.ActiveUIDocument Is Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        End If

        Return False

    End Function

End Class
