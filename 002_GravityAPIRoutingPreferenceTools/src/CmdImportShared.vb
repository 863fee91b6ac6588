' Reloads the shared families listed in the SHARED XML into the active document. It uses the same
' pre-check and dialog flow as the other import commands, but sets the builder's OnlyFamilyExist
' flag. After the parse, the builder's ListLoadedFamiliesFiles is copied into ImportsUtils so the
' final report can show the loaded files. A FamilyLoadedIntoDocument handler fills ListFiles while
' the parse runs. Unlike the other import commands, IsCommandAvailable also allows family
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
Public Class CmdImportShared
    Implements IExternalCommand, IExternalCommandAvailability

    Private Const TitleDialog As String = "Recharge les Familles Partagées (_P)"

    Private ListFiles As List(Of String)

    ''' <summary>
    ''' Adds folder plus family name plus ".rfa", e.g. "Lib" and "Tee_P" give "Lib\Tee_P.rfa".
    ''' ListFiles must be created before the handler is attached.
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

        Dim impUtils As New ImportsUtils(docR.Application, "Gravity SHARED.routingPreferences.xml", TitleDialog)

        If Not impUtils.ControlBeforeImport(docR, versionApp, TitleDialog) Then Return Result.Cancelled

        If Not impUtils.GetAllFamiliesValid Then

            Dim dialog As New TaskDialog(TitleDialog)

            Dim resultsDialog = TaskDialogueUtility.ShowImportDialog(dialog, TitleDialog)

            ' CommandLink2 cancels, optionally listing validity when the verification box is
            ' ticked. CommandLink1 and every other result continue to the reload.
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

            AddHandler uiApp.Application.FamilyLoadedIntoDocument, AddressOf OnFamilyLoaded

            ' The flag is set in the object initializer, so it is already in place when
            ' ParseAllPipingPoliciesFromXml runs.
            Dim PipingImport = New Preferences.RoutingPreferencePipeBuilder(docR, versionApp) With {
                .OnlyFamilyExist = True
            }

            Dim importStatistics = PipingImport.ParseAllPipingPoliciesFromXml(uiApp, impUtils.RoutingPreferenceBuilderDoc)

            ' Must run after the parse and before ShowListLoadedFamilies, which reports from the
            ' list held by ImportsUtils.
            impUtils.ListLoadedFamiliesFiles = PipingImport.ListLoadedFamiliesFiles

            uiDoc.RefreshActiveView()
            impUtils.ShowListLoadedFamilies(uiApp, importStatistics)

        Catch ex As RoutingPreferenceDataException
            TaskDialogueUtility.ShowErrorDialog(TitleDialog, "Une erreur c'est produite lors du rechargement des Familles Partagées !.", ex)
            Return Result.Failed
        Finally
            RemoveHandler uiApp.Application.FamilyLoadedIntoDocument, AddressOf OnFamilyLoaded
        End Try
        DockPageExplorer.DockPageExplorerClass?.RefreshDatas()

        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' True whenever any document is open, family documents included.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable

        If Not applicationData.ActiveUIDocument Is Nothing Then

            Return True

        End If

        Return False

    End Function

End Class
