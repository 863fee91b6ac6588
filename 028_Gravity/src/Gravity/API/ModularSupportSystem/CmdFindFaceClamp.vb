' Lets the user pick a clamp and finds, or lets the user choose, the face that clamp is anchored
' to. When a face is found, the anchor data is written into the clamp's extensible-storage record.
' Execute first reads the record through CsDataClampsUtils and tries the face already stored
' there. If there is none, ShowDialog offers three routes: an automatic ray search (Obstructions,
' then GetAssociedElement), a manual face pick, or cancel. Only the automatic route, when it
' resolves an element, writes anything. It sets the clamp's L_Fix parameter through SetFixation
' and saves the face's stable representation and distance inside one transaction.
#Region "Namespaces"
Imports Autodesk.Revit
Imports Autodesk.Revit.Attributes

Imports Autodesk.Revit.UI
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.DB

Imports Autodesk.Revit.DB.ExtensibleStorage

Imports Gravity.API.Common
Imports Gravity.API.DataExtention
#End Region

Namespace Gravity.API.ModularSupportSystem
''' <summary>
''' TransactionMode.Manual means Revit opens no transaction for this command, so Execute must open
''' its own before SetFixation or UpdateDatasExtention change the document.
''' </summary>
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.NoCommandData)>
Public Class CmdFindFaceClamp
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
        Dim logFile As String = String.Empty
        Dim continueWitForm As Boolean
        Dim pRadius As Double

        Dim uiapp As UIApplication = commandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Application = uiapp.Application
        Dim doc As Document = uidoc.Document
        Dim version As String = app.VersionNumber
        Dim mySchema As Schema = Nothing
        Dim eClamp As FamilyInstance = Nothing

        ' Dans document projet uniquement.

        ' ************************* Selectionne un collier *************************
        msg = "Sélectionnez un collier. ESC pour annuler."
        ' SelectClamp reports cancellation through the ByRef flag; when the flag comes back True
        ' the command ends as Cancelled before any parameter or storage is read.
        eClamp = CsSelectionUtils.SelectClamp(uidoc, msg, continueWitForm) '2024-09-30 
        If continueWitForm Then
            Return Result.Cancelled
        End If

        ' If the family has no "d" parameter, pRadius keeps its default of 0 and the conversion
        ' runs on 0.
        Dim dRadius As Parameter = eClamp.LookupParameter("d")
        If dRadius IsNot Nothing Then pRadius = dRadius.AsDouble
        Dim radius As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(pRadius, UnitDisplayType.Metric)


        ' *************** Vérifie si le schéma existe dans ce document ***************    
        Dim schemaL As IList(Of Schema) = Schema.ListSchemas()
        Dim guidSchema As Guid = New Guid("85779B6F-992E-4212-877A-E596EF5F3FD6")
        ' When the document lists no schemas at all, Lookup is skipped, mySchema stays Nothing,
        ' and the command fails with the "schema not found" text in message.
        If schemaL.Count <> 0 Then
            mySchema = Schema.Lookup(guidSchema)
        End If
        If mySchema Is Nothing Then
            logFile = "Schéma non trouvé dans ce document..."
            [message] = "Recherche la Face d'un collier..." + vbCrLf + logFile
            Return Result.Failed
        End If

        ' The helper receives the same schema identifier used in the lookup above, the Revit
        ' version number, "2.0" and the clamp; later steps read and write the clamp's stored
        ' fields through this one object.
        Dim csDataExtention As New CsDataClampsUtils(doc, version, "2.0", "85779B6F-992E-4212-877A-E596EF5F3FD6", eClamp)
        With csDataExtention
            ' The command stops only when the schema is reported missing and an error is also
            ' flagged; any other combination goes on to read the stored data.
            If Not .SchemaExist AndAlso .AsError Then
                [message] = "Recherche la Face d'un collier..." + vbCrLf + csDataExtention.ErrorMessage
                Return Result.Failed
            End If
        End With

        ' *************** Récupère les datas des Colliers du projet *************** 
        csDataExtention.GetDatasExtention()

        Dim oAssociedElement As Autodesk.Revit.DB.Element = Nothing
        Dim StableRepresentation As String = String.Empty
        Dim InterferenceList As System.Collections.Generic.List(Of Autodesk.Revit.DB.ReferenceWithContext) = Nothing

        ' ************************* Recherche si la Face a déjà été  *************************
        Dim fFind As Autodesk.Revit.DB.Face = CsUpdaterUtils.GetClampFace(doc, eClamp, csDataExtention.StableRepresentation) 'Passer devant tout, pour chercher la Face Stockée dans le collier lui-même

        ' fFind comes from the StableRepresentation that GetDatasExtention just loaded, so that
        ' read must come first. When a stored face is found, only an information dialog appears,
        ' oAssociedElement stays Nothing and the transaction below writes nothing.
        Dim tdHostWall As New TaskDialog("Recherche une Face")
        If fFind IsNot Nothing Then
            With tdHostWall
                .MainIcon = TaskDialogIcon.TaskDialogIconInformation
                .MainContent = "1 face a été trouvé pour ce collier..."
                .Show()
            End With
        Else
            ' The choice is matched against the three command links. Closing the dialog with ESC,
            ' which AllowCancellation permits, matches no Case, so execution continues to the
            ' transaction and ends as Succeeded without writing.
            Select Case ShowDialog("Aucune face a été trouvé pour ce collier !.", logFile, tdHostWall)
                Case TaskDialogResult.CommandLink1
                    ' Automatic route: cast a ray from the clamp and keep the family-instance
                    ' faces it hits; the entry at index 0 of the sorted list is the one retained.
                    InterferenceList = Obstructions(doc, eClamp)
                    If InterferenceList.Count > 0 Then
                        ' The face reference is turned into a stable-representation string, the
                        ' same form later saved in the clamp's storage.
                        StableRepresentation = InterferenceList(0).GetReference.ConvertToStableRepresentation(doc)

                        ' If the string's first segment does not resolve to an element,
                        ' oAssociedElement stays Nothing and nothing is written below.
                        oAssociedElement = GetAssociedElement(doc, StableRepresentation)
                        If oAssociedElement IsNot Nothing Then
                            Dim MainContent As String = "Le collier est associé à " & oAssociedElement.Name
                            tdHostWall = New TaskDialog("Recherche une Face")
                            tdHostWall.MainIcon = TaskDialogIcon.TaskDialogIconInformation
                            tdHostWall.MainContent = MainContent
                            tdHostWall.Show()
                        End If
                    End If

                ' Manual route: the user picks a face. ESC ends the command as Cancelled.
                ' Otherwise control reaches the transaction with oAssociedElement still Nothing,
                ' so no data is written.
                Case TaskDialogResult.CommandLink2
                    Dim m_faceRef As Reference = Nothing
                    Dim m_planarFacePoint As XYZ = XYZ.Zero
                    Dim forCancelled As Boolean = False

                    msg = "Veuillez choisir une face plane pour définir l'ancrage du collier. ESC pour annuler."
                    CsSelectionUtils.SelectFace(uidoc, m_faceRef, msg, forCancelled)

                    If forCancelled Then
                        Return Result.Cancelled
                    End If

                Case TaskDialogResult.CommandLink3
                    ' Third link: abort the whole command without touching the document.
                    Return Result.Cancelled
            End Select
        End If

        ' *************** Ecrit dans les datas du Schéma Collier *************** 
        ' UpDate le lost pour intégrer une Nouvelle Face a Trouver
        Using t As New Transaction(commandData.Application.ActiveUIDocument.Document, "Recherche la Face d'un collier")
            ' Both the parameter change and the storage update need this open transaction; they
            ' are committed together or rolled back together.
            t.Start()
            Try
                ' modifications globales pour 2021.4 avec "StableRepresentation (face)".
                If oAssociedElement IsNot Nothing Then

                    With csDataExtention
                        ' Proximity is the ray distance from the clamp origin in Revit internal
                        ' units (feet), and the parameter and storage receive that same number.
                        ' For example, a hit 0.5 ft away sets L_Fix to 0.5, which displays as
                        ' 152.4 mm in a metric project.
                        Dim lenght As Double = InterferenceList(0).Proximity
                        SetFixation(eClamp, lenght)

                        ' The face identity and the distance are stored on the helper first;
                        ' UpdateDatasExtention then persists both into the clamp's record.
                        .StableRepresentation = StableRepresentation
                        .LenghtOfStartElement = lenght
                        .UpdateDatasExtention()
                    End With
                End If

                t.Commit()
            Catch ex As Exception
                ' Rolling back discards the L_Fix change as well as any partial storage update
                ' before the error text is shown.
                t.RollBack()
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                Return Result.Failed
            End Try
        End Using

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
            ' The command is enabled in project documents only, never in the family editor.
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            ' With no active document, the command is disabled.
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

        ' Resolves a stable-representation string back to its element through
        ' CsIntersectionUtils.ParseReference. It returns Nothing when the reference cannot be
        ' parsed.
        Dim eElement As Element = Nothing
        Dim m_Reference As Reference = Nothing

        Dim ConcatIds As String = String.Empty
        ' Only the first colon-separated segment is passed to ParseReference.
        Dim StableRepArray As String() = StableRepresentation.Split(":"c)
        If StableRepArray.Length > 0 Then   ' pour Revit 2021.4 et ++
            ConcatIds = StableRepArray(0)
            ' Element
            m_Reference = CsIntersectionUtils.ParseReference(doc, ConcatIds)
            If m_Reference IsNot Nothing Then
                eElement = doc.GetElement(m_Reference)
            End If
        End If
        Return eElement
    End Function

    ''' <summary>
    ''' </summary>
    ''' <param name="doc"></param>
    ''' <param name="eClamp"></param>
    ''' <returns></returns>
    Private Function GetNearFace(ByVal doc As Document, ByVal eClamp As FamilyInstance) As Autodesk.Revit.DB.Face
        Dim view3D As View3D = Get3dView(doc)
        Dim fontDirection As New XYZ(0.0, 1.0, 0.0)

        Dim elementIdList As ICollection(Of ElementId) = New List(Of ElementId)
        elementIdList.Add(eClamp.Id)
        Dim exclusionFilter As New ExclusionFilter(elementIdList)

        Dim wallFilter As New ElementClassFilter(GetType(FamilyInstance))
        Dim wallIntersector As New ReferenceIntersector(wallFilter, FindReferenceTarget.Face, view3D)
        wallIntersector.SetFilter(exclusionFilter)

        Dim radFromStart As Double = 0.15
        Dim wallFace As Reference = wallIntersector.FindNearest(eClamp.GetTransform.Origin, fontDirection).GetReference
        Dim wallElem As Element = doc.GetElement(wallFace)
        Dim id As ElementId = wallElem.Id
        Dim wallLoc As XYZ = wallFace.GlobalPoint

        'Long plus cours entre le collier et l'élément proche
        Dim proximite As Double = 0
        If (wallFace IsNot Nothing) Then proximite = FeetToCentimeter(eClamp.GetTransform.Origin.DistanceTo(wallLoc))

        Return Nothing

    End Function

    ''' <summary>
    ''' Get the first 3d view from the Revit Document
    ''' </summary>
    ''' <param name="doc">Current Revit Document</param>
    Private Function Get3dView(ByVal doc As Document) As View3D
        ' find a 3d view and filter for a non-template with a lambda
        Dim collector As FilteredElementCollector = New FilteredElementCollector(doc)

        Dim [select] As Func(Of View3D, Boolean) = Function(v3 As View3D) Not v3.IsTemplate

        ' First throws InvalidOperationException when the document has no non-template 3D view.
        ' Template views are excluded because ReferenceIntersector does not accept them.
        Return collector.OfClass(GetType(View3D)).Cast(Of View3D)().First([select])
    End Function

    ''' <summary>
    ''' Recherche les instances de famille rencontrées dans la direction du collier
    ''' </summary>
    ''' <param name="doc"></param>
    ''' <param name="eClamp"></param>
    ''' <returns></returns>
    Private Function Obstructions(ByVal doc As Document, ByVal eClamp As FamilyInstance) As List(Of ReferenceWithContext)
        ' Obstructions needs a 3D view, since ReferenceIntersector ray-casts against the geometry
        ' visible in that view.
        Dim view3D As View3D = Get3dView(doc)

        Dim upDirection As XYZ = eClamp.HandOrientation.CrossProduct(eClamp.FacingOrientation)
        Dim downDirection As XYZ = eClamp.FacingOrientation.CrossProduct(eClamp.HandOrientation)
        ' The ray starts at the clamp's transform origin and runs along its FacingOrientation, so
        ' the clamp's own orientation decides where the search looks.
        Dim rayDirection As XYZ = eClamp.FacingOrientation

        Dim referencesWithContext As New List(Of ReferenceWithContext)

        Dim elementIdList As ICollection(Of ElementId) = New List(Of ElementId)
        elementIdList.Add(eClamp.Id)
        ' Excluding the clamp's own id keeps the ray from hitting the clamp's own faces at the
        ' origin.
        Dim exclusionFilter As New ExclusionFilter(elementIdList)

        Dim intersector As New ReferenceIntersector(view3D) With {.TargetType = FindReferenceTarget.Face}
        intersector.SetFilter(exclusionFilter)

        ' Find returns every face hit along the ray, and each hit carries its Proximity from the
        ' origin.
        Dim references As IList(Of ReferenceWithContext) = intersector.Find(eClamp.GetTransform.Origin, rayDirection)

        For Each rwc As ReferenceWithContext In references
            ' A hit is kept only when InArray does not already report it and its element is a
            ' FamilyInstance; hits on other element kinds are dropped.
            If Not CsIntersectionUtils.InArray(referencesWithContext, rwc) Then
                Dim reference As Reference = rwc.GetReference
                Dim eElement As Element = doc.GetElement(reference)
                Dim elementName As String = eElement.Name
                If TypeOf eElement Is FamilyInstance Then
                    referencesWithContext.Add(rwc)
                End If
            End If
        Next

        ' The order set by CompareReferencesWithContext decides which hit Execute takes as index
        ' 0.
        referencesWithContext.Sort(New Comparison(Of ReferenceWithContext)(AddressOf CsIntersectionUtils.CompareReferencesWithContext))

        If referencesWithContext.Count > 0 Then
            For Each rwc As ReferenceWithContext In referencesWithContext
                Dim reference As Reference = rwc.GetReference
                Dim eElement As Element = doc.GetElement(reference)
                Dim stableRep As String = reference.ConvertToStableRepresentation(doc)
            Next
        End If

        Return referencesWithContext
    End Function

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="doorInstance"></param>
    ''' <param name="doorAccessibilityRegion"></param>
    Private Function FindElementsInterferingWithDoor(ByVal doorInstance As FamilyInstance, ByVal doorAccessibilityRegion As Solid) As ICollection(Of ElementId)

        Dim collector As FilteredElementCollector = New FilteredElementCollector(doorInstance.Document)
        collector.WhereElementIsNotElementType()

        Dim excludedElements As ICollection(Of ElementId) = New List(Of ElementId)
        excludedElements.Add(doorInstance.Id)

        'Cette partie du code exclut l'ID de l'élément hôte de la porte,
        'sinon l'hôte serait évidemment détecté.
        excludedElements.Add(doorInstance.Host.Id)

        Dim exclusionFilter As ExclusionFilter = New ExclusionFilter(excludedElements)
        collector.WherePasses(exclusionFilter)

        Dim intersectFilter As ElementIntersectsSolidFilter = New ElementIntersectsSolidFilter(doorAccessibilityRegion)
        collector.WherePasses(intersectFilter)

        Dim idCollection As ICollection(Of ElementId) = collector.ToElementIds()

        Return idCollection

    End Function

    ''' <summary>
    ''' Renseigne la longueur de fixation du collier
    ''' </summary>
    ''' <param name="fis"></param>
    ''' <param name="length"></param>
    ''' <returns></returns>
    Public Shared Function SetFixation(ByVal fis As FamilyInstance, ByVal length As Double) As Boolean
        Dim result As Boolean
        With fis
            Dim pFix As Parameter = .LookupParameter("L_Fix")
            ' The write happens only when L_Fix exists and is writable, and the function returns
            ' True only in that case. It must run inside an open transaction, as it does in
            ' Execute.
            If pFix IsNot Nothing AndAlso Not pFix.IsReadOnly Then
                .LookupParameter("L_Fix").Set(length)
                result = True
            End If
        End With
        Return result
    End Function

    ''' <summary>
    ''' </summary>
    ''' <param name="title"></param>
    ''' <param name="message"></param>
    ''' <param name="td"></param>
    Private Function ShowDialog(ByVal title As String, ByVal message As String, ByRef td As TaskDialog) As TaskDialogResult

        ' td is filled in place and shown here, so the caller gets the clicked link as a
        ' TaskDialogResult.
        With td
            ' A fixed Id gives this dialog a stable identity in Revit across runs.
            .Id = "{696dfbf4-8d29-4457-a98b-444c6df850a0}"
            .MainIcon = TaskDialogIcon.TaskDialogIconWarning
            .TitleAutoPrefix = False                ' SetTitleAutoPrefix
            ' Allowing cancellation lets ESC or the close button return Cancel instead of one of
            ' the three links.
            .AllowCancellation = True
            .MainInstruction = title                ' SetMainInstruction
            .MainContent = message                  ' SetMainContent(detailText)

            ' Expanded Content
            .ExpandedContent = "Placer un collier sur cette Face !."   ' SetExpandedContent(strExpandedContent)

            ' FootText
            .FooterText = "Choisissez l'action à exécuter..." ' SetFooterText(strFooterContent)

            ' Lien 1
            .AddCommandLink(TaskDialogCommandLinkId.CommandLink1, "Rechercher une face automatiquement...")
            ' Lien 2
            .AddCommandLink(TaskDialogCommandLinkId.CommandLink2, "Sélectionner une face...")
            ' Lien 3 pour Annuler
            .AddCommandLink(TaskDialogCommandLinkId.CommandLink3, "Tout Annuler...")

            ' CommandLink1, the automatic search, is preselected, so Enter picks it.
            .DefaultButton = TaskDialogResult.CommandLink1
        End With

        ' Show blocks until the user chooses and returns CommandLink1, CommandLink2, CommandLink3
        ' or Cancel.
        Return td.Show
    End Function
#End Region

End Class
End Namespace
