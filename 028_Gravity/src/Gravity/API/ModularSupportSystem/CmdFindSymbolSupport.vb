' Reports whether one named support type is loaded, then lets the user pick a support and reports
' how many planar faces its geometry has. The type check mirrors the clamp version:
' CsListOfFamilySymbole over specialty equipment, then a lookup of family
' "SAMVAZ_SUPH_PRF_CK_Face" and type "Profil CM 35x40mm - Applique CK". The face count comes from
' CsPlaceClampUtils.GetPlanarFacesFromElement. Nothing in the document is modified, and the
' support pick happens whether or not the type was found.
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
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.NoCommandData)>
Public Class CmdFindSymbolSupport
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

        Dim res As Result
        Dim msg As String = String.Empty

        Dim uiapp As UIApplication = commandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Application = uiapp.Application
        Dim doc As Document = uidoc.Document

        Dim currentViewId As ElementId = ElementId.InvalidElementId

        ' The list is built from specialty-equipment symbols together with the text "SUPX".
        Dim listOfFamily As New CsListOfFamilySymbole(doc, BuiltInCategory.OST_SpecialityEquipment, "SUPX")
        Dim FamilySymbolItem As FamilySymbolItem = Nothing

        Dim sbResult As New StringBuilder
        Dim FamilyName As String = "SAMVAZ_SUPH_PRF_CK_Face"
        Dim Symbolname As String = "Profil CM 35x40mm - Applique CK"
        sbResult.AppendLine("Le Supportage : " & FamilyName & "," & Symbolname & " pas trouvé !.")
        Dim status As ClampStatus = ClampStatus.NoFound

        ' When the list is empty or the pair is not found, status stays NoFound and the first
        ' dialog is skipped.
        If listOfFamily.CollFamilySymbol.Count > 0 Then
            FamilySymbolItem = listOfFamily.FindFamilySymbolItemByName(FamilyName, Symbolname)
            If FamilySymbolItem IsNot Nothing Then
                Dim familySymbolId As ElementId = FamilySymbolItem.IdFamilySymbol
                With sbResult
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

        Dim tdHostWall As New TaskDialog("Recherche un Supportage")
        ' The type-details dialog is shown before the support pick, so cancelling the pick still
        ' leaves that dialog already shown.
        If status = ClampStatus.Found Then
            tdHostWall.MainIcon = TaskDialogIcon.TaskDialogIconInformation
            tdHostWall.MainContent = sbResult.ToString
            tdHostWall.Show()
        End If

        ' ************************* Selectionne un supportage *************************
        msg = "Sélectionnez un supportage. ESC pour annuler."

        Dim continueWitForm As Boolean
        Dim eSupport As FamilyInstance = Nothing
        ' A True flag from SelectSupport means the user pressed ESC, and the command ends as
        ' Cancelled.
        eSupport = CsSelectionUtils.SelectSupport(uidoc, msg, continueWitForm) '2024-09-30 

        If continueWitForm Then
            Return Result.Cancelled
        End If

        ' ************************* Récupère les faces planes *************************
        Dim options As New Options
        With options
            ' ComputeReferences makes the returned geometry carry References, so the faces can be
            ' referenced later. IncludeNonVisibleObjects False keeps hidden geometry out of the
            ' count.
            .ComputeReferences = True
            .IncludeNonVisibleObjects = False
        End With
        ' The support is fetched again from the document by its id before its geometry is read
        ' with these options.
        Dim colPlanarFaces As List(Of PlanarFace) = CsPlaceClampUtils.GetPlanarFacesFromElement(doc.GetElement(eSupport.Id), options, True)
        ' A support with no planar faces produces no dialog, and the command still returns
        ' Succeeded.
        If colPlanarFaces.Count > 0 Then
            With sbResult
                .Clear()
                .AppendLine("Faces trouvées : " & colPlanarFaces.Count.ToString())
                .AppendLine()

                tdHostWall = New TaskDialog("Recherche les faces d'un Supportage")
                tdHostWall.MainIcon = TaskDialogIcon.TaskDialogIconInformation
                tdHostWall.MainContent = sbResult.ToString
                tdHostWall.Show()
            End With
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
