' Shows the document's duct types in a modal WPF window, with a second list holding only the duct
' types whose routing preferences use a given fitting family. Execute collects all duct types and
' converts them with DuctPreferencesUtils.ListIdDuctsType. GetAvailableDuctType filters the types
' supplied by RoutingPreferenceDuctBuilder, walking every non-segment routing rule of each type.
' Option Compare Text makes the family name comparison in that filter ignore case. If the user
' confirms the window, the selected item's Id is looked up in the document.
Option Compare Text
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Visual
Imports Autodesk.Revit.UI
Imports System.Windows.Interop
Imports Gravity.API.RoutingPreference
Imports Gravity.WIN.Common.FilesFolders.FileFolderAppUtils
Imports Gravity.WPF

''' <summary>
''' Commande d'affichage de la liste des gaines
''' </summary>
<Transaction(TransactionMode.Manual)>
Public Class CmdListDucts
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Private Const TitleDialog As String = "Liste des gaines"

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
            Dim listAllDucts As IEnumerable(Of DuctType) = GetAllDuctTypes(doc)
            Dim ductsCollector As New List(Of DuctIdTypeItem)
            ' Both lists start empty, so the window receives an empty list rather than Nothing
            ' when no duct type qualifies.
            If listAllDucts.Count > 0 Then ductsCollector = DuctPreferencesUtils.ListIdDuctsType(doc, listAllDucts, "Tous raccords")

            Dim FittingName As String = "GBT_PEHD_ELW_MULTI Standard"
            ' The Revit version number is passed as the builder's version argument.
            Dim ListFittingDucts As IEnumerable(Of DuctType) = GetAvailableDuctType(doc, FittingName, doc.Application.VersionNumber)
            Dim FittingDuctCollector As New List(Of DuctIdTypeItem)
            If ListFittingDucts.Count > 0 Then FittingDuctCollector = DuctPreferencesUtils.ListIdDuctsType(doc, ListFittingDucts, FittingName)

            Dim winHandle As IntPtr = uiApp.MainWindowHandle

            Dim wndListDucts As New ListDucts()
            ' Setting Owner to Revit's main window handle ties the modal window to Revit's window.
            Dim winhelp As New WindowInteropHelper(wndListDucts) With {.Owner = uiApp.MainWindowHandle}
            With wndListDucts
                .ListAllDucts = ductsCollector
                .ListFittingDucts = FittingDuctCollector
            End With
            ' ShowDialog blocks until the window closes. A False or Nothing result does not
            ' compare as True, so closing without confirming selects nothing.
            Dim rslt As Nullable(Of Boolean) = wndListDucts.ShowDialog()

            If rslt = True Then
                Dim selDuct As DuctIdTypeItem = wndListDucts.SelectedDuct
                ' Converts the chosen item's numeric Id into an ElementId to look up the element.
                doc.GetElement(New ElementId(selDuct.Id))
            End If

        Catch ex As RoutingPreferenceDataException
            ' Only RoutingPreferenceDataException becomes an error dialog and a Failed result;
            ' other exceptions propagate to Revit.
            TaskDialogueUtility.ShowErrorDialog(TitleDialog, "Une erreur c'est produite lors de la liste des gaines !.", ex)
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
    ''' Returns each duct type, once, that has at least one non-segment rule whose part's family
    ''' name equals NameOfFitting. For example, a type with an elbow rule and a tee rule using that
    ''' family is added on the first match, and Contains skips it on the second.
    ''' </summary>
    Private Function GetAvailableDuctType(doc As Document, NameOfFitting As String, AddinVersion As String) As List(Of DuctType)
        Dim ListOfDuctTypes As List(Of DuctType) = New List(Of DuctType)
        Dim RoutingBuilder As RoutingPreferenceDuctBuilder = New RoutingPreferenceDuctBuilder(doc, AddinVersion)

        If RoutingBuilder.DuctTypes.Count > 0 Then
            For Each currentDuctType As DuctType In RoutingBuilder.DuctTypes

                Dim routingPrefs As RoutingPreferenceManager = currentDuctType.RoutingPreferenceManager


                ' Walks every value of the rule group enumeration, so a match in any group
                ' qualifies the duct type.
                Dim EnumGroupTyp As Array = [Enum].GetValues(GetType(RoutingPreferenceRuleGroupType))
                For Each RuleGroupType As RoutingPreferenceRuleGroupType In EnumGroupTyp
                    Dim routingPrefsRuleCounts As Integer = routingPrefs.GetNumberOfRules(RuleGroupType)
                    If routingPrefsRuleCounts > 0 Then
                        For ii As Integer = 0 To routingPrefsRuleCounts - 1
                            ' ii runs from 0 to count minus 1, so every rule of the group is read;
                            ' groups with no rules are skipped by the test above.
                            Dim routingPrefRule As RoutingPreferenceRule = currentDuctType.RoutingPreferenceManager.GetRule(RuleGroupType, ii)


                            ' Segment rules reference pipe or duct segments rather than fitting
                            ' families, so only the other groups are compared by family name.
                            If RuleGroupType <> RoutingPreferenceRuleGroupType.Segments Then
                                Dim FittingId As ElementId = routingPrefRule.MEPPartId
                                ' With Option Compare Text, this equality ignores case, so a name
                                ' that differs only in letter case still matches.
                                If PreferencesUtils.GetFamilyNameById(doc, FittingId) = NameOfFitting Then
                                    If Not ListOfDuctTypes.Contains(currentDuctType) Then
                                        ListOfDuctTypes.Add(currentDuctType)
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            Next
        End If
        RoutingBuilder = Nothing
        Return ListOfDuctTypes
    End Function

    ''' <summary>
    ''' Returns every DuctType in the document through a class filter; the Count check in Execute
    ''' enumerates this sequence.
    ''' </summary>
    Private Function GetAllDuctTypes(ByVal document As Document) As IEnumerable(Of DuctType)

        Dim filter As ElementClassFilter = New ElementClassFilter(GetType(DuctType))

        Dim collector As FilteredElementCollector = New FilteredElementCollector(document)
        collector.WherePasses(filter)


        Return collector.ToElements().Cast(Of DuctType)()

    End Function


End Class
