' Imports the LINDAB-SPIRO round-duct routing preferences from a named XML file into the active
' project. After the precondition and family-validity checks, it builds a
' RoutingPreferenceDuctBuilder, not the pipe builder, and parses the builder document from
' ImportsUtils. While the parse runs, a FamilyLoadedIntoDocument handler records loaded family
' files in ListFiles. The status is then reported and the dock page explorer refreshed.
Imports System.Collections.Generic
Imports System.IO
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Events
Imports Autodesk.Revit.UI
Imports Gravity.API.FamilyBrowser
Imports Gravity.WIN.Common.FilesFolders
Imports Gravity.WPF

'-----------------------------------------------------------------------------------------------
<TransactionAttribute(TransactionMode.Manual)>
Public Class CmdImportSPIRO
    Implements IExternalCommand
    Implements IExternalCommandAvailability
    '---------------------------------------------------------------------------------------------------------------
    'Title of the TaskDialog
    Private Const TitleDialog As String = "Importe le Système de gaine circulaire SPIRO"

    ''' <summary>
    ''' Holds the family paths recorded during the current run; it is recreated before subscription
    ''' on each Execute.
    ''' </summary>
    Dim ListFiles As List(Of String)

    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        '...code
        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim doc As Document = uiDoc.Document
        Dim addinVersion As String = uiApp.Application.VersionNumber

        Dim importUtils As New ImportsUtils(doc.Application, "Gravity LINDAB-SPIRO.routingPreferences.xml", TitleDialog)

        '1. Addin check existing or other preconditions here
        If (Not importUtils.ControlBeforeImport(doc, addinVersion, TitleDialog)) Then
            ' Cancels before any dialog or change when preconditions fail.
            Return Result.Cancelled
        End If

        '2.1 Get all family valid 
        Dim AllFamilyValid As Boolean = importUtils.GetAllFamiliesValid()
        If (AllFamilyValid = False) Then
            '2.2 Warning request to customer to load family
            Dim taskDialogAsk As TaskDialog = New TaskDialog(TitleDialog)
            Dim dialogResult As TaskDialogResult = TaskDialogueUtility.ShowImportDialog(taskDialogAsk, TitleDialog)
            '2.3
            Select Case dialogResult
                Case TaskDialogResult.CommandLink1
                Case TaskDialogResult.CommandLink2
                    '2.4 request to user: open invalid families list
                    If (Not taskDialogAsk.VerificationText Is Nothing AndAlso taskDialogAsk.WasVerificationChecked) Then
                        '2.5 Display all family invalid 
                        importUtils.ListFamiliesValidity(uiApp)
                    End If
                    Return Result.Cancelled
            End Select
        End If

        '3. Create new document RoutingPreferenceBuilder
        Dim routingPrefDoc As New RoutingPreferenceDuctBuilder(doc, addinVersion)

        ' The builder is created before this point and outside the Try, so an exception from its
        ' constructor happens before the handler is attached.
        ListFiles = New List(Of String)()

        ' Subscribed outside the Try but immediately before it, so the Finally below always
        ' detaches it once it is attached. It is an application event and fires for loads into any
        ' document.
        AddHandler uiApp.Application.FamilyLoadedIntoDocument, New EventHandler(Of Autodesk.Revit.DB.Events.FamilyLoadedIntoDocumentEventArgs)(AddressOf OnFamilyLoaded)

        Try
            Dim status As ImportSytemStatus = routingPrefDoc.ParseAllPipingPoliciesFromXml(uiApp, importUtils.RoutingPreferenceBuilderDoc)
            uiDoc.RefreshActiveView()

            '5. Show list of families are loaded and valid
            importUtils.ShowListValidFamilies(uiApp, status)
        Catch ex As RoutingPreferenceDataException
            '4. System preference is invalid
            TaskDialogueUtility.ShowErrorDialog(TitleDialog,
                        "Une erreur c'est produite lors de l'importation des préférences de routage Gravity !.",
                        ex)
            ' A data error here returns Cancelled rather than Failed and skips the report and the
            ' explorer refresh.
            Return Result.Cancelled
        Finally
            'NEW 2017.04.08
            RemoveHandler uiApp.Application.FamilyLoadedIntoDocument, AddressOf OnFamilyLoaded
        End Try

        '-----------------------------------------------
        '...Actualiser les données
        Dim WinPageExplorer = DockPageExplorer.DockPageExplorerClass
        ' Runs only after a successful parse and only when an explorer instance exists.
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
    ''' Adds FamilyPath combined with FamilyName plus ".rfa"; for example, "Lib" and "Coude" give
    ''' "Lib\Coude.rfa".
    ''' </summary>
    Private Sub OnFamilyLoaded(sender As Object, e As Autodesk.Revit.DB.Events.FamilyLoadedIntoDocumentEventArgs)
        Dim familyName As String = e.FamilyName
        Dim familyPath As String = e.FamilyPath

        ListFiles.Add(Path.Combine(familyPath, familyName & ".rfa"))


    End Sub

End Class
