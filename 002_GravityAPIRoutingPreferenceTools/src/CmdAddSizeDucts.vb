' Adds one round duct size to the active project's duct size settings inside a manual transaction.
' The command can run only when a project, not a family, is open. Before the edit, Execute
' collects every DuctType through GetAllDuctTypes and passes them to DuctPreferencesUtils.
' GetAvailableDuctType separately finds the duct types whose routing rules reference a given
' family name. Option Compare Text makes that family-name test case-insensitive.
Option Compare Text

Imports System.Collections.Generic
Imports System.IO
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.UI
Imports Gravity.API.Common
Imports Gravity.WIN.Common.FilesFolders
Imports Gravity.WPF
Imports System.Reflection

'---------------------------------------------------------------------------------------------------------------
<TransactionAttribute(TransactionMode.Manual)>
Public Class CmdAddSizeDucts
    Implements IExternalCommand
    Implements IExternalCommandAvailability
    '---------------------------------------------------------------------------------------------------------------
    'Title of the TaskDialog
    Private Const TitleDialog As String = "Liste des gaines"

    ''' <summary>
    ''' If a step inside the transaction fails, it is rolled back and the full exception text is
    ''' appended to message, which Revit shows when Failed is returned.
    ''' </summary>
    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        '...code
        Dim uiApp As UIApplication = commandData.Application
        Dim doc As Document = uiApp.ActiveUIDocument.Document
        Dim addinVersion As String = uiApp.Application.VersionNumber
        Dim assemblyPth As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location)
        Dim wCommonApp As String = FileFolderAppUtils.GetCommonApplicationDataPath(addinVersion)
        Dim wApplication As String = FileFolderAppUtils.GetApplicationDataPath(addinVersion)

        ' Count enumerates the collector, and the utility call is skipped when the project has no
        ' duct types.
        Dim existingDuctTypes As IEnumerable(Of DuctType) = GetAllDuctTypes(doc)
        Dim listDuctTypes As New List(Of DuctIdTypeItem)
        If (existingDuctTypes.Count > 0) Then
            DuctPreferencesUtils.ListIdDuctsType(doc, existingDuctTypes, "Tous raccords")
        End If

        Dim ductSizeSettings As DuctSizeSettings = DuctSizeSettings.GetDuctSizeSettings(doc)
        Dim Iter As DuctSizeSettingIterator = ductSizeSettings.GetDuctSizeSettingIterator
        Dim nbSizes As Integer = ductSizeSettings.GetSizeCount(DuctShape.Round)
        ' DuctSizeSettings is document data, so AddSize needs an open transaction, and the Using
        ' block disposes it on every exit path.
        Using t As New Transaction(doc)
            Try
                t.Start("Ajout une nouvelle taille")
                Dim diameter As Double = 2500
                ' With diameter 2500, the nominal size is 2500 mm, the inner diameter is 2500 -
                ' 100 = 2400 mm and the outer diameter is 2500 mm. Each goes through
                ' MilimeterToFeet because MEPSize takes Revit's internal feet. The two True flags
                ' mark the size as used in size lists and in sizing.
                Dim newSize As New MEPSize(MilimeterToFeet(diameter), MilimeterToFeet(diameter - 100), MilimeterToFeet(diameter), True, True)
                ductSizeSettings.AddSize(DuctShape.Round, newSize)
                t.Commit()
            Catch ex As Exception
                t.RollBack()
                message &= ex.ToString()
                Return Result.Failed
            End Try
        End Using
        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Enabled only when a document is active and it is a project; with no document, or inside the
    ''' family editor, it returns False.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        '...code
        If (Not applicationData.ActiveUIDocument Is Nothing) Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns each duct type at most once if its routing preferences hold a non-segment rule whose
    ''' part family is named NameOfFitting. It walks every duct type from
    ''' RoutingPreferenceDuctBuilder, every RoutingPreferenceRuleGroupType, and every rank from 0 to
    ''' count minus 1. For example, a type whose second Elbows rule matches is added once, while a
    ''' type that matches only in Segments is not. With no duct types, the list is empty.
    ''' </summary>
    Private Function GetAvailableDuctType(doc As Document, NameOfFitting As String, AddinVersion As String) As List(Of DuctType)
        Dim ListDuctType As New List(Of DuctType)
        Dim routingPref As New RoutingPreferenceDuctBuilder(doc, AddinVersion)
        If (routingPref.DuctTypes.Count > 0) Then
            For Each ductTyp As DuctType In routingPref.DuctTypes
                Dim manager As RoutingPreferenceManager = ductTyp.RoutingPreferenceManager
                'Add available Duct Type for Fitting TYPE if exist
                Dim valueList As Array = System.Enum.GetValues(GetType(RoutingPreferenceRuleGroupType))
                For Each groupType As RoutingPreferenceRuleGroupType In valueList
                    '...Conditional cases exists..
                    Dim numRules As Integer = manager.GetNumberOfRules(groupType)
                    If (numRules > 0) Then
                        For Rank As Integer = 0 To numRules - 1
                            Dim rule As RoutingPreferenceRule = ductTyp.RoutingPreferenceManager.GetRule(groupType, Rank)
                            ' Continue For skips to the next rank, so Segments rules are fetched
                            ' but never compared.
                            If (groupType = RoutingPreferenceRuleGroupType.Segments) Then Continue For
                            If PreferencesUtils.GetFamilyNameById(doc, rule.MEPPartId) = NameOfFitting Then
                                If Not ListDuctType.Contains(ductTyp) Then ListDuctType.Add(ductTyp)
                            End If
                        Next
                    End If
                Next
            Next
        End If
        routingPref = Nothing
        Return ListDuctType
    End Function

    ''' <summary>
    ''' Collects every DuctType element in the document through a class filter and casts each one to
    ''' DuctType.
    ''' </summary>
    Private Function GetAllDuctTypes(document As Document) As IEnumerable(Of DuctType)
        Dim ductTypeFilter = New Autodesk.Revit.DB.ElementClassFilter(GetType(DuctType))
        Dim collectorDuctType = New FilteredElementCollector(document)
        collectorDuctType.WherePasses(ductTypeFilter)

        Return collectorDuctType.ToElements().Cast(Of DuctType)()
    End Function

End Class
