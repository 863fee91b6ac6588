' Imports routing preferences and families from the JRG XML named in the ImportsUtils constructor
' into the active Revit project. Execute first runs the ImportsUtils pre-check, and prompts the
' user when some families are invalid. It then gives the XML document held by ImportsUtils to
' RoutingPreferencePipeBuilder. A FamilyLoadedIntoDocument handler, attached only for the parse,
' records every loaded family file in ListFiles. IsCommandAvailable disables the command in family
' documents.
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

<TransactionAttribute(TransactionMode.Manual)>
Public Class CmdImportJRG
    Implements IExternalCommand, IExternalCommandAvailability

    Private Const TitleDialog As String = "Importe les Familles JRG Robinetteries et divers"

    Private ListFiles As List(Of String)

    ''' <summary>
    ''' Appends the folder from the event combined with the family name plus ".rfa", so "Lib" and
    ''' "Vanne" give "Lib\Vanne.rfa". It relies on Execute having created ListFiles before the
    ''' handler is attached.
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
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim docR As Autodesk.Revit.DB.Document = uiDoc.Document
        Dim versionApp = uiApp.Application.VersionNumber

        Dim impUtils As New ImportsUtils(docR.Application, "Gravity JRG.routingPreferences.xml", TitleDialog)

        If Not impUtils.ControlBeforeImport(docR, versionApp, TitleDialog) Then Return Result.Cancelled

        If Not impUtils.GetAllFamiliesValid Then

            Dim dialog As New TaskDialog(TitleDialog)

            Dim resultsDialog = TaskDialogueUtility.ShowImportDialog(dialog, TitleDialog)

            ' CommandLink2 is the only choice that cancels, optionally listing validity first when
            ' the verification box is ticked. CommandLink1 and any other result continue to the
            ' import.
            Select Case resultsDialog
                Case TaskDialogResult.CommandLink1
                Case TaskDialogResult.CommandLink2
                    If Not dialog.VerificationText Is Nothing Then
                        If dialog.WasVerificationChecked Then
                            impUtils.ListFamiliesValidity(uiApp)
                        End If
                    End If
                    Return Result.Cancelled
                Case Else
            End Select

        End If

        Try
            ListFiles = New List(Of String)

            ' Attached inside Try so the Finally block always detaches it, whether the parse
            ' succeeds or throws.
            AddHandler uiApp.Application.FamilyLoadedIntoDocument, AddressOf OnFamilyLoaded

            Dim PipingImport = New Preferences.RoutingPreferencePipeBuilder(docR, versionApp)
            Dim importStatistics = PipingImport.ParseAllPipingPoliciesFromXml(uiApp, impUtils.RoutingPreferenceBuilderDoc)

            uiDoc.RefreshActiveView()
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
    ''' Returns True only when a document is open and it is not a family document.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable

        If Not applicationData.ActiveUIDocument Is Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        End If

        Return False

    End Function

End Class
