' Lets the user pick one support, then pick pipes or round ducts one after another, placing a
' clamp on each that is anchored to the support. CsClampUtils supplies the settings and clamp
' symbols. CsSupportageUtils checks the support's faces and, after Compute, provides the
' intersection, projection point and above line for each pick. CsClampDataExtention stores
' extended data linking each clamp to the support. Each clamp is created in its own transaction,
' so clamps already committed stay in the model when a later pick cancels or fails.
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Structure
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common
Imports Gravity.API.DataStorageSettings

Namespace Gravity.API.ModularSupportSystem
''' <summary>
''' Manual transaction and regeneration modes mean Execute opens its own transactions and must call
''' Regenerate itself before it reads a new instance's location.
''' </summary>
<TransactionAttribute(TransactionMode.Manual)>
<RegenerationAttribute(RegenerationOption.Manual)>
<JournalingAttribute(JournalingMode.NoCommandData)>
Public Class CmdPlaceOnSupportClamp
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Private MaxProximity As Double = 200

    ''' <summary>
    ''' Loops over pipe or duct picks until the user presses ESC; the first ESC cancels, while an
    ''' ESC after at least one clamp ends with Succeeded.
    ''' </summary>
    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim _uiApp As UIApplication = commandData.Application
        Dim _uiDoc As UIDocument = _uiApp.ActiveUIDocument
        Dim _app As Autodesk.Revit.ApplicationServices.Application = _uiApp.Application
        Dim _doc As Document = _uiDoc.Document
        Dim _sel As Selection = _uiDoc.Selection
        Dim space As String = String.Empty
        Dim _revitVersion As String = _app.VersionNumber

        ' A cancelled settings load returns Cancelled, and a settings error returns Failed;
        ' FilterSymbol is only an initial value that is replaced on each pick.
        Dim clampUtil As New CsClampUtils(_doc, BuiltInSettings.BSGeneral)
        If clampUtil.IsCanceled Then Return Autodesk.Revit.UI.Result.Cancelled
        If clampUtil.Status = ClampStatus.SettingsError Then Return Autodesk.Revit.UI.Result.Failed
        Dim clampSymbol As FamilySymbol = clampUtil.FilterSymbol
        Dim angleClamp As Double = clampUtil.AngleClamp

        Dim supportInstance As FamilyInstance = Nothing
        Dim point As XYZ = XYZ.Zero

        Dim cancelled As Boolean = False
        Dim SelMessage As String = "Veuillez sélectionner un supportage pour définir l'ancrage du collier. ESC pour annuler."
        ' The cancelled flag is passed in and checked right after, so ESC at this prompt ends the
        ' command before any pipe is picked.
        supportInstance = CsSelectionUtils.SelectSupport(_uiDoc, SelMessage, cancelled) '<<<<<<<< attention avec cette ligne (peut tout faire planter si sélection d'un ELT 'back ground"

        If cancelled Then Return Autodesk.Revit.UI.Result.Cancelled

        Dim selType As SelectedConduitType

        Dim clampDataExtention As CsClampDataExtention
        Dim suportageUtils As New CsSupportageUtils(_doc, supportInstance, True)

        ' With no faces on the support there is nothing to anchor to, so the user is told and the
        ' command cancels.
        If suportageUtils.FacesCount = 0 Then
            ShowFacesDialog()
            Return Autodesk.Revit.UI.Result.Cancelled
        End If

        selType = SelectedConduitType.Undefined
        Dim PipeDuct As New CsSelectionPipeOrDuctUtils(_uiDoc, "Sélectionnez un Tuyau ou une Gaine circulaire...")
        ' Counts passes through the loop; it only decides which prompt to show and what ESC means.
        Dim i As Integer = 0
        While Not PipeDuct.IsCanceled

            ' On the first pick ESC cancels the whole command; on later picks ESC is the normal
            ' way to finish.
            If i = 0 Then
                PipeDuct.SelectPipeOrDuct()
                If PipeDuct.IsCanceled Then Return Autodesk.Revit.UI.Result.Cancelled
            Else
                PipeDuct.SelectionMessage = "Sélectionnez un Tuyau ou une Gaine circulaire, <ESC> pour terminer..."
                PipeDuct.SelectPipeOrDuct()
                If PipeDuct.IsCanceled Then Return Autodesk.Revit.UI.Result.Succeeded
            End If

            selType = PipeDuct.SelectionType

            ' The symbol depends on the pick's diameter in mm and conduit type; Nothing cancels,
            ' though clamps from earlier passes are already committed.
            clampSymbol = CsPlaceClampUtils.GetClampFamilySymbol(_doc, clampUtil, PipeDuct.DiameterInmm, selType)
            If clampSymbol Is Nothing Then Return Autodesk.Revit.UI.Result.Cancelled

            ' A symbol that is not meant for supports stops the command with a dialog that names
            ' it.
            If Not clampUtil.IsForSupportage(clampSymbol) Then 'Pas de collier pour supportage pour Canalisation...
                Dim msg As String = String.Format("Le collier {0} ne convient pas au supportage !.", clampSymbol.Name)
                ShowTypeInkingDialog(msg)
                Return Autodesk.Revit.UI.Result.Cancelled
            End If

            'Point d'encrage du Collier sur la Canalisation
            suportageUtils.Compute(PipeDuct)

            ' Compute must run before IntersectionPoint, StableRepresentation,
            ' ClampProjectionPoint and Aboveline are read; with no intersection the command
            ' cancels.
            If suportageUtils.IntersectionResult Is Nothing Then Return Autodesk.Revit.UI.Result.Cancelled

            point = suportageUtils.IntersectionPoint
            Dim ClampStableRepresentation As String = suportageUtils.StableRepresentation
            clampDataExtention = New CsClampDataExtention(_doc, _revitVersion, PipeDuct) With {
                .PromptMessage = "Place des colliers sur un supportage...",
                .ExternalMessage = message
            }

            ' Runs before the transaction; a False result fails the command without creating this
            ' clamp.
            If Not clampDataExtention.GetDataExtention(space) Then Return Autodesk.Revit.UI.Result.Failed

            ' One transaction per clamp, so a failure here rolls back only the current clamp.
            Using t As New Transaction(_doc)
                Try
                    t.Start("Place des colliers sur un supportage")
                    ' The Z value is made relative to the pipe's level; for example a projection Z
                    ' of 12 ft on a level at 10 ft gives an insertion offset of 2 ft.
                    Dim pt As New XYZ(suportageUtils.ClampProjectionPoint.X, suportageUtils.ClampProjectionPoint.Y, suportageUtils.ClampProjectionPoint.Z - PipeDuct.LevelPipe.ProjectElevation)
                    Debug.Print(pt.XyzToString(UnitDisplayType.DialogBox))
                    ' A family symbol must be active before NewFamilyInstance can place it.
                    clampSymbol.Activate()

                    Dim mClampInst As FamilyInstance = _doc.Create.NewFamilyInstance(pt, clampSymbol, PipeDuct.LevelPipe, StructuralType.NonStructural)

                    Dim locPts As LocationPoint = TryCast(mClampInst.Location, LocationPoint)
                    Debug.Print(locPts.Point.XyzToString(UnitDisplayType.DialogBox))

                    ' Regeneration is manual, so the location is read again after Regenerate to
                    ' get the placed position.
                    _doc.Regenerate()
                    locPts = TryCast(mClampInst.Location, LocationPoint)
                    Debug.Print(locPts.Point.XyzToString(UnitDisplayType.DialogBox))
                    Dim parameter As Parameter = mClampInst.LookupParameter("d")
                    If parameter IsNot Nothing Then
                        ' The "d" parameter gets the diameter in feet, Revit's internal length
                        ' unit; families without "d" are left unchanged.
                        parameter.[Set](PipeDuct.DiameterInFeet)
                    End If

                    ' Moves by the difference vector; a location of (1,2,3) with a target of
                    ' (1,2,5) moves by (0,0,2).
                    If Not CsGeometrieUtils.IsEqual(locPts.Point, suportageUtils.ClampProjectionPoint) Then
                        mClampInst.Location.Move(suportageUtils.ClampProjectionPoint - locPts.Point)
                    End If

                    CsPlaceClampUtils.ClampTransform(_doc, mClampInst, PipeDuct)
                    Debug.Print((TryCast(mClampInst.Location, LocationPoint)).Point.XyzToString(UnitDisplayType.DialogBox))
                    ' The clamp is oriented along the pipe first, then angled using the support's
                    ' above line from Compute.
                    Dim ax As Line = suportageUtils.Aboveline
                    CsPlaceClampUtils.SetAngleClamp(_doc, mClampInst, PipeDuct, ax)

                    If PipeDuct.PipeElement IsNot Nothing OrElse PipeDuct.DuctElement IsNot Nothing Then
                        ' Gestion des données étendues
                        Dim listIds As New List(Of ElementId) From {
                                supportInstance.Id
                            }
                        clampDataExtention.SetDataExtention(ClampStableRepresentation, mClampInst, point, listIds, space)
                        If Not clampDataExtention.WriteDatasSuccess Then Return Autodesk.Revit.UI.Result.Failed
                    End If

                    t.Commit()
                Catch ex As Exception
                    t.RollBack()
                    message = message & ex.ToString()
                    Return Autodesk.Revit.UI.Result.Failed
                End Try
            End Using
            i += 1
        End While

        ' Reached only if the selector reports cancellation before a pick, since cancellations
        ' inside the loop return directly.
        Return Autodesk.Revit.UI.Result.Succeeded
    End Function

    Public Function IsCommandAvailable(applicationData As UIApplication,
            selectedCategories As CategorySet) As Boolean _
                Implements IExternalCommandAvailability.IsCommandAvailable
        ' The command is available only when a document is open and it is not a family document.
        If (Not (applicationData.ActiveUIDocument Is Nothing)) Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        End If
        Return false
    End Function

    ''' <summary>
    ''' Sets up the passed dialog with a fixed Id, two command links and no cancellation, then
    ''' returns the link the user chose.
    ''' </summary>
    Private Function ShowErrorDialog(title As String,
                                     message As String,
                                     ByRef td As TaskDialog) _
                                         As TaskDialogResult
        With td
            .Id = "{696dfbf4-8d29-4457-a98b-444c6df850a0}"
            .MainIcon = TaskDialogIcon.TaskDialogIconError
            .TitleAutoPrefix = False
            .AllowCancellation = False
            .MainInstruction = title
            .MainContent = message
            .ExpandedContent = "Impossible de placer un collier sur cette Face !."
            .FooterText = "Choisissez l'action à exécuter..."
            .AddCommandLink(TaskDialogCommandLinkId.CommandLink1, "Continuer en choisissant d'autres canalisations...")
            .AddCommandLink(TaskDialogCommandLinkId.CommandLink2, "Tout Annuler...")
            .DefaultButton = TaskDialogResult.CommandLink1
        End With
        Return td.Show()
    End Function

    ''' <summary>
    ''' Informs the user that the support has no usable face and that the action will be cancelled.
    ''' </summary>
    Private Sub ShowFacesDialog()
        Dim td As New TaskDialog("Recherche des Faces sur le support")
        With td
            .MainIcon = TaskDialogIcon.TaskDialogIconInformation
            .MainContent = "Aucune face a été trouvée sur ce support..." & vbCrLf & vbCrLf &
                        "L'action va être annulée !."
            .Show()
        End With
    End Sub

    ''' <summary>
    ''' Shows the given text, followed by a notice that the action will be cancelled.
    ''' </summary>
    Private Sub ShowTypeInkingDialog(Content As String)
        Dim td As New TaskDialog("Contrôle le type d'encrage ")
        With td
            .MainIcon = TaskDialogIcon.TaskDialogIconInformation
            .MainContent = Content & vbCrLf & vbCrLf &
                        "L'action va être annulée !."
            .Show()
        End With
    End Sub

End Class
End Namespace
