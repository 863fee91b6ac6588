' Lets the user pick a clamp and reports, without changing the document, which element the nearest
' face belongs to and at what distance. CsSolidAndFaceUtils.GetFaceReferenceClamp gives the face
' reference and distances. GetFaceRepresentation turns the reference into a string, and
' GetAssociedElement resolves that string to an element. Option Compare Text makes this file's
' string comparisons, such as the empty-representation test, case-insensitive.
Option Compare Text

#Region "Namespaces"
Imports Autodesk.Revit
Imports Autodesk.Revit.Attributes

Imports Autodesk.Revit.UI
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.DB

Imports Autodesk.Revit.DB.ExtensibleStorage

Imports Gravity.API.Common
#End Region

Namespace Gravity.API.ModularSupportSystem
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.NoCommandData)>
Public Class CmdFindFirstFaceClamp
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

        ' ************************* Selectionne un collier *************************
        msg = "Sélectionnez un collier. ESC pour annuler."

        Dim continueWitForm As Boolean
        Dim eClamp As FamilyInstance = Nothing
        ' When the ByRef flag comes back True, the command returns Cancelled before any geometry
        ' search.
        eClamp = CsSelectionUtils.SelectClamp(uidoc, msg, continueWitForm) '2024-09-30 

        If continueWitForm Then
            Return Result.Cancelled
        End If

        Dim pRadius As Double
        ' A clamp without a "d" parameter leaves pRadius at 0.
        Dim dRadius As Parameter = eClamp.LookupParameter("d")
        If dRadius IsNot Nothing Then
            pRadius = dRadius.AsDouble
        End If
        Dim radius As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(pRadius, UnitDisplayType.Metric)

        ' *************** Trouve le Plafond *************** 
        Dim oAssociedElement As Element = Nothing
        Dim StableRepresentation As String = String.Empty


        ' Ajout d'une 3Dview
        Dim v3DView As View3D = CsViewUtils.GetFirstView3D(doc)

        Dim distFaceClampV3D As Double = 0
        Dim distFaceClampHostInt As Double = 0
        ' These three variables start at zero values and are passed to GetFaceReferenceClamp.
        ' distFaceClampV3D is the distance later shown to the user.
        Dim pointClampHostInt As XYZ = XYZ.Zero

        ' Trouve la Face la plus proche forcément sur le mur Hôte du collier
        Dim frefFaceClamp As Reference = CsSolidAndFaceUtils.GetFaceReferenceClamp(doc, eClamp, 100, distFaceClampHostInt, distFaceClampV3D, pointClampHostInt)

        ' Trouve la Face sur laquelle est associé le collier
        Dim FaceRepresent As String = String.Empty
        ' A representation is requested only when a face reference was found; otherwise
        ' FaceRepresent stays empty and the "no face" dialog follows.
        If frefFaceClamp IsNot Nothing Then
            FaceRepresent = CsSolidAndFaceUtils.GetFaceRepresentation(doc, frefFaceClamp)
        End If

        If FaceRepresent <> String.Empty Then
            ' If the representation does not resolve to an element, no dialog is shown at all and
            ' the command still succeeds.
            oAssociedElement = GetAssociedElement(doc, FaceRepresent)
            If oAssociedElement IsNot Nothing Then
                Dim tdHostWall As New TaskDialog("Recherche la Face d'un collier...")
                tdHostWall.MainIcon = TaskDialogIcon.TaskDialogIconInformation
                ' The distance is rounded to two decimals and given a "cm" suffix; for example
                ' 12.3456 shows as "12.35cm".
                tdHostWall.MainContent = "Le collier est associé à " & oAssociedElement.Name & vbNewLine & "à une distance de : " & Math.Round(distFaceClampV3D, 2).ToString() & "cm"
                tdHostWall.Show()
                tdHostWall = Nothing
            End If
        Else
            ' Reached only when no representation was produced; the command still returns
            ' Succeeded.
            Dim tdHostWall As New TaskDialog("Recherche la Face d'un collier...")
            tdHostWall.MainIcon = TaskDialogIcon.TaskDialogIconInformation
            tdHostWall.MainContent = "Aucune face a été trouvé pour ce collier !."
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
            ' The command is enabled only for project documents, not family documents.
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If
    End Function
#End Region

#Region "Methodes privées"
    ''' <summary>
    ''' </summary>
    ''' <param name="doc"></param>
    ''' <param name="StableRepresentation"></param>
    ''' <returns></returns>
    Private Function GetAssociedElement(ByVal doc As Document, ByVal StableRepresentation As String) As Element

        Dim eHostElement As Element = Nothing
        Dim eIntersectionElement As Element = Nothing
        Dim m_HostReference As Reference = Nothing
        Dim m_InterReference As Reference = Nothing

        Dim ConcatIds As String = String.Empty
        ' The string is split on ':' and the element is resolved from segment 0.
        Dim StableRepArray As String() = StableRepresentation.Split(":"c)
        If StableRepArray.Length > 0 Then   ' pour Revit 2021.4 et ++
            ConcatIds = StableRepArray(0)
            ' Element
            m_HostReference = CsIntersectionUtils.ParseReference(doc, ConcatIds)
            If m_HostReference IsNot Nothing Then
                eHostElement = doc.GetElement(m_HostReference)
            End If

            ' A fourth segment is parsed only when the split gives more than three parts; for
            ' example "a:b:c:d" yields four parts, so "d" is parsed.
            If StableRepArray.Length > 3 Then   ' pour Revit 2021.4 et ++
                ConcatIds = StableRepArray(3)
                ' Element
                m_InterReference = CsIntersectionUtils.ParseReference(doc, ConcatIds)
                If m_InterReference IsNot Nothing Then
                    eIntersectionElement = doc.GetElement(m_InterReference)
                End If
            End If
        End If
        ' The result is the element from segment 0, or Nothing when that segment does not parse.
        Return eHostElement

    End Function

#End Region

End Class
End Namespace
