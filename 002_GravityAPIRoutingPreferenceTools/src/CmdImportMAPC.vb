' Imports a single piping system's routing preferences from its XML file into the active Revit
' project. ImportsUtils validates the document and version, and a task dialog lets the user stop
' when not every family is reported valid. RoutingPreferencePipeBuilder then parses the XML inside
' a Try, while OnFamilyLoaded collects the path of each family loaded in the meantime. The Finally
' removes that handler so the event subscription never outlives the command.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Events
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports System
Imports System.Collections.Generic
Imports System.IO
Imports System.Windows.Interop
Imports Gravity.API.FamilyBrowser

<TransactionAttribute(TransactionMode.Manual)>
Public Class CmdImportMAPC
    Implements IExternalCommand, IExternalCommandAvailability

    ''' <summary>
    ''' Shared caption for this command's dialogs and the title passed to ImportsUtils.
    ''' </summary>
    Private Const TitleDialog As String = "Importe le Système de canalisation Mapress Carbone"

    ''' <summary>
    ''' Rebuilt before each import so it reflects only the current run's loads.
    ''' </summary>
    Private ListFiles As List(Of String)

    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim uiapp = commandData.Application
        Dim uidoc = uiapp.ActiveUIDocument
        Dim doc = uidoc.Document
        Dim assemblyVersion As String = uiapp.Application.VersionNumber
        Dim ImportsUtils = New ImportsUtils(doc.Application, "Gravity MAPRESS CARBONE.routingPreferences.xml", TitleDialog)

        If Not ImportsUtils.ControlBeforeImport(doc, assemblyVersion, TitleDialog) Then Return Result.Cancelled

        ' vérifie si tous les fichiers de préférences de routage leterne sont valides sinon propose l'import
        If Not ImportsUtils.GetAllFamiliesValid() Then
            Dim TaskD = New TaskDialog(TitleDialog)
            Dim resultD = TaskDialogueUtility.ShowImportDialog(TaskD, TitleDialog)
            ' CommandLink2 is the only branch that stops. Any other result, CommandLink1 included,
            ' proceeds to the build.
            Select Case resultD
                Case TaskDialogResult.CommandLink1 ' oui on importe
                ' continue build routing preference
                Case TaskDialogResult.CommandLink2 ' non on affiche la liste des préférences invalides si le la checkbox est coché
                    ' Skips reading the checkbox when the dialog had no verification text.
                    If Not TaskD.VerificationText Is Nothing AndAlso TaskD.WasVerificationChecked() Then
                        ImportsUtils.ListFamiliesValidity(uiapp)
                    End If
                    Return Result.Cancelled
            End Select
        End If

        Try
            ListFiles = New List(Of String)
            ' Ordered after the list assignment because the handler adds to ListFiles during the
            ' build.
            AddHandler uiapp.Application.FamilyLoadedIntoDocument, AddressOf OnFamilyLoaded
            Dim StatusRP As ImportSytemStatus = New RoutingPreferencePipeBuilder(doc, assemblyVersion).ParseAllPipingPoliciesFromXml(uiapp, ImportsUtils.RoutingPreferenceBuilderDoc)
            uidoc.RefreshActiveView()
            ImportsUtils.ShowListValidFamilies(uiapp, StatusRP)
        Catch ex As RoutingPreferenceDataException
            TaskDialogueUtility.ShowErrorDialog(TitleDialog, "Une erreur c'est produite lors de l'importation des préférences de routage Gravity !.", ex)
            ' Returning here still executes the Finally, removing the handler. Exceptions of other
            ' types bubble up after it.
            Return Result.Failed
        Finally
            RemoveHandler uiapp.Application.FamilyLoadedIntoDocument, AddressOf OnFamilyLoaded
        End Try
        ' The null-conditional call does nothing when no explorer instance exists.
        DockPageExplorer.DockPageExplorerClass?.RefreshDatas()
        Return Result.Succeeded
    End Function


    ''' <summary>
    ''' Available only when a non-family document is active.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument Is Nothing Then
            Return False
        Else
            If Not applicationData.ActiveUIDocument.Document.IsFamilyDocument Then
                Return True
            Else
                Return False
            End If
        End If

    End Function


    Private Sub OnFamilyLoaded(sender As Object, e As FamilyLoadedIntoDocumentEventArgs)
        Dim status As RevitAPIPostEventStatus = e.Status
        Dim FamilyName As String = e.FamilyName
        Dim FamilyPath As String = e.FamilyPath
        ' Family Coude from folder D:\Lib yields D:\Lib\Coude.rfa.
        ListFiles.Add(IO.Path.Combine(FamilyPath, FamilyName & ".rfa"))
    End Sub


End Class
