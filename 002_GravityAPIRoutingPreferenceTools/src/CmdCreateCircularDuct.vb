' Runs a Revit command that imports duct fitting families and routing preferences described in an
' XML file, then processes the document's duct types inside a manual transaction. Execute first
' lets ImportsUtils check the document and the families; if some are invalid, it asks the user
' whether to go on. RoutingPreferenceDuctBuilder then parses the preferences, while a
' FamilyLoadedIntoDocument handler adds the path of each loaded family to ListFiles. The handler
' is attached just before parsing and detached in a Finally block, so it only sees loads from this
' import. Afterwards, all duct types go to DuctPreferencesUtils in one transaction, and the docked
' explorer page is refreshed.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Events
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.UI
Imports Gravity.API.Common
Imports Gravity.API.Common.ImportsUtils
Imports Gravity.API.FamilyBrowser
Imports Gravity.API.RoutingPreference
Imports Gravity.WIN

''' <summary>
''' Commande d'import des familles Lindab et Spiro
''' </summary>
<Transaction(TransactionMode.Manual)>
Public Class CmdCreateCircularDuct
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    ''' <summary>
    ''' Caption shared by every dialog of this command and also passed to ImportsUtils.
    ''' </summary>
    Private Const TitleDialog As String = "Importe les Familles Lindab-Sipro"
    ''' <summary>
    ''' Filled by OnFamilyLoaded during the import; Execute recreates it empty on each run, so paths
    ''' from a previous run are not kept.
    ''' </summary>
    Private ListFiles As List(Of String)

    ''' <summary>
    ''' Executeur de la commande
    ''' </summary>
    ''' <param name="commandData"></param>
    ''' <param name="message"></param>
    ''' <param name="elements"></param>
    ''' <returns></returns>
    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim doc As Document = uiDoc.Document
        Dim addinVersion As String = uiApp.Application.VersionNumber
        Dim importsUtility As ImportsUtils = New ImportsUtils(doc.Application, "Gravity LINDAB-SPIRO.routingPreferences.xml", TitleDialog)
        ' A failed pre-import check stops the command as Cancelled before anything in the document
        ' changes.
        Dim ImportsBeforeCon As Boolean = importsUtility.ControlBeforeImport(doc, addinVersion, TitleDialog)
        If ImportsBeforeCon = False Then Return Result.Cancelled
        ' When some families are invalid, the first command link falls through and continues the
        ' import. The second cancels the command, after first listing family validity if the user
        ' ticked the verification box.
        If importsUtility.GetAllFamiliesValid() = False Then

            Dim taskDialogAsk As TaskDialog = New TaskDialog(TitleDialog)
            Dim dialogResult As TaskDialogResult = TaskDialogueUtility.ShowImportDialog(taskDialogAsk, TitleDialog)
            If dialogResult = TaskDialogResult.CommandLink1 Then
            ElseIf dialogResult = TaskDialogResult.CommandLink2 Then
                ' The validity list is shown only when the dialog has verification text and the
                ' user ticked it.
                If taskDialogAsk.VerificationText IsNot Nothing Then
                    If taskDialogAsk.WasVerificationChecked Then
                        importsUtility.ListFamiliesValidity(uiApp)
                    End If
                End If
                Return Result.Cancelled
            End If
        End If


        Dim rpBuilder As RoutingPreferenceDuctBuilder = New RoutingPreferenceDuctBuilder(doc, addinVersion)
        ListFiles = New List(Of String)

        ' Attached before parsing so that each family the builder loads adds its .rfa path to
        ' ListFiles.
        AddHandler uiApp.Application.FamilyLoadedIntoDocument, AddressOf Me.OnFamilyLoaded
        Try
            ' Parses the routing preferences from the builder document held by ImportsUtils; the
            ' returned status drives the summary of valid families shown next.
            Dim EtatImport As ImportSytemStatus = rpBuilder.ParseAllPipingPoliciesFromXml(uiApp, importsUtility.RoutingPreferenceBuilderDoc)

            uiDoc.RefreshActiveView()
            importsUtility.ShowListValidFamilies(uiApp, EtatImport)

        Catch ex As RoutingPreferenceDataException
            ' Only RoutingPreferenceDataException is caught here; the Finally block still detaches
            ' the handler before Cancelled is returned.
            TaskDialogueUtility.ShowErrorDialog(TitleDialog, "Une erreur c'est produite lors de l'importation des préférences de routage Gravity !.", ex)
            Return Result.Cancelled
        Finally
            ' Runs on success, on the caught error and on any other exception, so the handler
            ' never stays attached after this call.
            RemoveHandler uiApp.Application.FamilyLoadedIntoDocument, AddressOf Me.OnFamilyLoaded
        End Try
        Dim filterString As String = "1 D"
        ' Takes the first duct fitting type whose family name contains filterString, or Nothing
        ' when no family matches.
        Dim lindabSpirolFamily As FamilySymbol = (From fSymbol In New FilteredElementCollector(doc).OfClass(GetType(FamilySymbol)).OfCategory(BuiltInCategory.OST_DuctFitting).Cast(Of FamilySymbol)() Where fSymbol.Family.Name.Contains(filterString)).FirstOrDefault()

        ' All duct type changes made through DuctPreferencesUtils happen in this one transaction.
        ' Any exception rolls them all back and is shown in a dialog instead of failing the
        ' command.
        Using t As Transaction = New Transaction(doc, "Création d'un type de conduit circulaire")
            Try
                t.Start()

                ' Collected inside the transaction, and the same sequence is handed to both
                ' DuctPreferencesUtils calls.
                Dim listDuctType As IEnumerable(Of DuctType) = GetAllDuctTypes(doc)

                DuctPreferencesUtils.ListDuctsType(doc, listDuctType)

                DuctPreferencesUtils.GetDuctType(doc, listDuctType)
                t.Commit()

            Catch ex As Exception
                t.RollBack()
                TaskDialog.Show("Erreur CmdCreateDuctSystem", ex.Message)
            End Try
        End Using
        ' The null-conditional call skips the refresh when no explorer page instance exists.
        DockPageExplorer.DockPageExplorerClass?.RefreshDatas()


        ' Also reached after a rolled-back transaction, because that error is only reported.
        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Determine si la commande est executable
    ''' </summary>
    ''' <param name="applicationData"></param>
    ''' <param name="selectedCategories"></param>
    ''' <returns></returns>
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable

        ' Enabled only when a project document is active; disabled with no open document and in
        ' the family editor.
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Each load event adds one entry, so a family loaded twice appears twice in ListFiles.
    ''' </summary>
    Private Sub OnFamilyLoaded(ByVal sender As Object, ByVal e As FamilyLoadedIntoDocumentEventArgs)

        Dim status As RevitAPIEventStatus = e.Status
        Dim familyName As String = e.FamilyName
        Dim fullPath As String = e.FamilyPath

        ' Treats the event's FamilyPath as a folder and appends the family name with the .rfa
        ' extension.
        ListFiles.Add(IO.Path.Combine(fullPath, familyName & ".rfa"))

    End Sub

    ''' <summary>
    ''' Returns every DuctType in the document through a class filter; a document without duct types
    ''' yields an empty sequence.
    ''' </summary>
    Private Function GetAllDuctTypes(ByVal document As Document) As IEnumerable(Of DuctType)

        Dim filter As ElementClassFilter = New ElementClassFilter(GetType(DuctType))

        Dim collector As FilteredElementCollector = New FilteredElementCollector(document)
        collector.WherePasses(filter)

        Return collector.ToElements().Cast(Of DuctType)()

    End Function

    ''' <summary>
    ''' Makes tap the preferred junction type of a duct type, replaces its junction rules with one
    ''' rule for a tap family loaded from disk, then creates a takeoff fitting on the duct.
    ''' </summary>
    Private Sub SelectAndPlaceTakeOffFitting(doc As Document)
        Dim selectedDuctId As ElementId = ElementId.InvalidElementId
        Dim selectedDuct As Duct = TryCast(doc.GetElement(selectedDuctId), Duct)
        Dim selectedDuctType As DuctType = TryCast(selectedDuct.DuctType, DuctType)


        ' Get the routing preference manager for the selected duct type
        Dim routingPrefs As RoutingPreferenceManager = selectedDuctType.RoutingPreferenceManager

        ' Set the preferred junction type for tap fittings
        routingPrefs.PreferredJunctionType = PreferredJunctionType.Tap

        ' The count is read once and index 0 is removed each time, because every removal shifts
        ' the remaining rules down; with 3 rules, index 0 is removed three times, leaving the
        ' group empty.
        For i = 0 To routingPrefs.GetNumberOfRules(RoutingPreferenceRuleGroupType.Junctions) - 1
            routingPrefs.RemoveRule(RoutingPreferenceRuleGroupType.Junctions, 0)
        Next

        Dim tapFamilySymbol As FamilySymbol = Nothing
        doc.LoadFamilySymbol("C:/FamilyLocation/MyTap.rfa", "MyTap", tapFamilySymbol)

        ' The symbol is activated only when it is loaded and still inactive; the regeneration
        ' applies the activation before the rule uses the symbol.
        If tapFamilySymbol IsNot Nothing AndAlso Not tapFamilySymbol.IsActive Then
            ' Activate symbol
            tapFamilySymbol.Activate()
            doc.Regenerate()
        End If

        ' Becomes the only junction rule, because the loop above emptied that group.
        Dim rule As RoutingPreferenceRule = New RoutingPreferenceRule(tapFamilySymbol.Id, "MyTap")
        routingPrefs.AddRule(RoutingPreferenceRuleGroupType.Junctions, rule)


        ' Simulate a connector for placement
        Dim tapConnector As Connector = CreateTemporaryConnectorForTap()

        ' Create the takeoff fitting (tap) connection between the selected duct and the new tap
        doc.Create.NewTakeoffFitting(tapConnector, selectedDuct)

    End Sub

    Private Function CreateTemporaryConnectorForTap() As Connector
        Return Nothing
    End Function

End Class
