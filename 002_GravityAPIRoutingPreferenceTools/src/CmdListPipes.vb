' Shows the document's pipe types in a modal WPF window, with a second list holding only the pipe
' types whose routing preferences use a given fitting family. Execute collects all pipe types and
' converts them with PipePreferencesUtils.ListIdPipesType. GetAvailablePipeType filters the types
' supplied by RoutingPreferencePipeBuilder, walking every non-segment routing rule of each type.
' Option Compare Text makes the family name comparison in that filter ignore case. If the user
' confirms the window, the selected item's Id is looked up in the document.
Option Compare Text
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.DB.Visual
Imports Autodesk.Revit.UI
Imports System.Windows.Interop
Imports Gravity.API.RoutingPreference
Imports Gravity.WIN.Common.FilesFolders.FileFolderAppUtils
Imports Gravity.WPF

''' <summary>
''' Commande d'affichage de la liste des canalisations
''' </summary>
<Transaction(TransactionMode.Manual)>
Public Class CmdListPipes
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Private Const TitleDialog As String = "Liste des Canalisations"

    ''' <summary>
    ''' Executeur de la commande
    ''' </summary>
    ''' <param name="commandData"></param>
    ''' <param name="message"></param>
    ''' <param name="elements"></param>
    ''' <returns></returns>
    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim uiApp As UIApplication = commandData.Application
        Dim doc As Document = uiApp.ActiveUIDocument.Document
        Dim assemblyPath As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
        Dim addinVersion As String = uiApp.Application.VersionNumber
        Dim appData As String = GetCommonApplicationDataPath(addinVersion)
        Dim userAppData As String = GetApplicationDataPath(addinVersion)

        Try

            Dim ListAllPipes As IEnumerable(Of PipeType) = GetAllPipeTypes(doc)
            Dim pipesCollector As New List(Of PipeIdTypeItem)
            ' Both lists start empty, so the window receives an empty list rather than Nothing
            ' when no pipe type qualifies.
            If ListAllPipes.Count > 0 Then pipesCollector = PipePreferencesUtils.ListIdPipesType(doc, ListAllPipes, "Tous raccords")

            Dim FittingName As String = "GBT_PEHD_ELW_MULTI Standard"
            ' The Revit version number is passed as the builder's version argument.
            Dim ListFittingPipes As IEnumerable(Of PipeType) = GetAvailablePipeType(doc, FittingName, doc.Application.VersionNumber)
            Dim FittingPipeCollector As New List(Of PipeIdTypeItem)
            If ListFittingPipes.Count > 0 Then FittingPipeCollector = PipePreferencesUtils.ListIdPipesType(doc, ListFittingPipes, FittingName)

            Dim winHandle As IntPtr = uiApp.MainWindowHandle

            Dim wndListPipes As New ListPipes
            ' Setting Owner to Revit's main window handle ties the modal window to Revit's window.
            Dim winhelp As New WindowInteropHelper(wndListPipes) With {.Owner = uiApp.MainWindowHandle}
            With wndListPipes
                .ListAllPipes = pipesCollector
                .ListFittingPipes = FittingPipeCollector
            End With
            ' ShowDialog blocks until the window closes. A False or Nothing result does not
            ' compare as True, so closing without confirming selects nothing.
            Dim rslt As Nullable(Of Boolean) = wndListPipes.ShowDialog()

            If rslt = True Then
                Dim selPipe As PipeIdTypeItem = wndListPipes.SelectedPipe
                ' Converts the chosen item's numeric Id into an ElementId to look up the element.
                doc.GetElement(New ElementId(selPipe.Id))
            End If

        Catch ex As RoutingPreferenceDataException
            ' Only RoutingPreferenceDataException becomes an error dialog and a Failed result;
            ' other exceptions propagate to Revit.
            TaskDialogueUtility.ShowErrorDialog(TitleDialog,
                                       "Une erreur c'est produite lors de la liste des canalisations !.", ex)
            Return Result.Failed
        End Try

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
    ''' Returns each pipe type, once, that has at least one non-segment rule whose part's family
    ''' name equals NameOfFitting. For example, a type with an elbow rule and a tee rule using that
    ''' family is added on the first match, and Contains skips it on the second.
    ''' </summary>
    Private Function GetAvailablePipeType(doc As Document, NameOfFitting As String, AddinVersion As String) As List(Of PipeType)
        Dim ListOfPipeTypes As List(Of PipeType) = New List(Of PipeType)
        Dim RoutingBuilder As RoutingPreferencePipeBuilder = New RoutingPreferencePipeBuilder(doc, AddinVersion)

        If RoutingBuilder.PipeTypes.Count > 0 Then
            For Each currentPipeType As PipeType In RoutingBuilder.PipeTypes

                Dim routingPrefs As RoutingPreferenceManager = currentPipeType.RoutingPreferenceManager


                ' Walks every value of the rule group enumeration, so a match in any group
                ' qualifies the pipe type.
                Dim EnumGroupTyp As Array = [Enum].GetValues(GetType(RoutingPreferenceRuleGroupType))
                For Each RuleGroupType As RoutingPreferenceRuleGroupType In EnumGroupTyp
                    Dim routingPrefsRuleCounts As Integer = routingPrefs.GetNumberOfRules(RuleGroupType)
                    If routingPrefsRuleCounts > 0 Then
                        ' ii runs from 0 to count minus 1, so every rule of the group is read;
                        ' groups with no rules are skipped by the test above.
                        For ii As Integer = 0 To routingPrefsRuleCounts - 1
                            Dim routingPrefRule As RoutingPreferenceRule = currentPipeType.RoutingPreferenceManager.GetRule(RuleGroupType, ii)

                            ' Segment rules reference pipe segments rather than fitting families,
                            ' so only the other groups are compared by family name.
                            If RuleGroupType <> RoutingPreferenceRuleGroupType.Segments Then
                                Dim FittingId As ElementId = routingPrefRule.MEPPartId
                                ' With Option Compare Text, this equality ignores case, so a name
                                ' that differs only in letter case still matches.
                                If PreferencesUtils.GetFamilyNameById(doc, FittingId) = NameOfFitting Then
                                    If Not ListOfPipeTypes.Contains(currentPipeType) Then
                                        ListOfPipeTypes.Add(currentPipeType)
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            Next
        End If
        RoutingBuilder = Nothing
        Return ListOfPipeTypes
    End Function

    ''' <summary>
    ''' Returns every PipeType in the document through a class filter; the Count check in Execute
    ''' enumerates this sequence.
    ''' </summary>
    Private Function GetAllPipeTypes(ByVal document As Document) As IEnumerable(Of PipeType)

        Dim filter As ElementClassFilter = New ElementClassFilter(GetType(PipeType))

        Dim collector As FilteredElementCollector = New FilteredElementCollector(document)
        collector.WherePasses(filter)

        Return collector.ToElements().Cast(Of PipeType)()

    End Function


End Class
