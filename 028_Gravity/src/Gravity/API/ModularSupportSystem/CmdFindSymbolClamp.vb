' Checks whether one named clamp type, family "SAMVAZ_CLFIX_2000_MULTI" with type "18-76mm isolé,
' tige M10", is loaded in the project. It lists family symbols through CsListOfFamilySymbole and
' looks the pair up by name. When found, it shows that type's ids, names, model and description in
' a dialog. The command reads only and always returns Succeeded.
#Region "Namespaces"
Imports System.Text

Imports Autodesk.Revit
Imports Autodesk.Revit.Attributes

Imports Autodesk.Revit.UI
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.DB

Imports Gravity.API.Common
#End Region

Namespace Gravity.API.ModularSupportSystem
''' <summary>
''' No transaction is opened, which suits a read-only command under Manual mode.
''' </summary>
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.NoCommandData)>
Public Class CmdFindSymbolClamp

    Implements IExternalCommand
    Implements IExternalCommandAvailability

#Region "Implémente IExternalCommand"
    ''' <summary>
    ''' </summary>
    ''' <param name="commandData"></param>
    ''' <param name="message"></param>
    ''' <param name="elements"></param>
    ''' <returns></returns>
    Public Function Execute(commandData As ExternalCommandData, ByRef [message] As String, elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim uiapp As UIApplication = commandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Application = uiapp.Application
        Dim doc As Document = uidoc.Document

        Dim currentViewId As ElementId = ElementId.InvalidElementId

        ' The list is built from pipe-accessory symbols together with the text "CLAMP", which
        ' CsListOfFamilySymbole uses when collecting.
        Dim listOfFamily As New CsListOfFamilySymbole(doc, BuiltInCategory.OST_PipeAccessory, "CLAMP")
        Dim FamilySymbolItem As FamilySymbolItem = Nothing

        Dim sbResult As New StringBuilder
        Dim FamilyName As String = "SAMVAZ_CLFIX_2000_MULTI"
        Dim Symbolname As String = "18-76mm isolé, tige M10"
        sbResult.AppendLine("Le collier : " & FamilyName & "," & Symbolname & " pas trouvé !.")
        ' status starts as NoFound and changes to Found only when the name lookup returns an item.
        Dim status As ClampStatus = ClampStatus.NoFound

        ' An empty collection skips the lookup entirely and leaves status as NoFound.
        If listOfFamily.CollFamilySymbol.Count > 0 Then
            FamilySymbolItem = listOfFamily.FindFamilySymbolItemByName(FamilyName, Symbolname)
            If FamilySymbolItem IsNot Nothing Then
                Dim familySymbolId As ElementId = FamilySymbolItem.IdFamilySymbol
                With sbResult
                    ' Clear removes the prepared not-found line so that only the found type's
                    ' details are shown.
                    .Clear()
                    .AppendLine("IdFamily : " & FamilySymbolItem.IdFamily.IntegerValue.ToString())
                    .AppendLine("IdFamilySymbol : " & FamilySymbolItem.IdFamilySymbol.IntegerValue.ToString())
                    .AppendLine("FamilyName : " & FamilySymbolItem.FamilyName)
                    .AppendLine("FamilySymbolName : " & FamilySymbolItem.FamilySymbolName)
                    .AppendLine("Model : " & FamilySymbolItem.Model)
                    .AppendLine("Description : " & FamilySymbolItem.Description)
                    .AppendLine()
                    status = ClampStatus.Found
                End With
            End If
        End If

        Dim tdHostWall As New TaskDialog("Recherche un collier")
        ' The dialog appears only on Found; otherwise the command ends without showing anything.
        If status = ClampStatus.Found Then
            tdHostWall.MainIcon = TaskDialogIcon.TaskDialogIconInformation
            tdHostWall.MainContent = sbResult.ToString
            tdHostWall.Show()
        End If
        '==================================================================================================
        ' Final
        Return Result.Succeeded
        '==================================================================================================

    End Function
#End Region

#Region "Implémente IExternalCommandAvailability"
    ''' <summary>
    ''' </summary>
    ''' <param name="applicationData"></param>
    ''' <param name="selectedCategories"></param>
    ''' <returns></returns>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As Autodesk.Revit.DB.CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' N'affiche l'icône que dans un document projet.

    If applicationData.ActiveUIDocument IsNot Nothing Then ' Un document est ouvert.
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If
    End Function
#End Region

End Class
End Namespace
