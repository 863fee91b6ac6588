' Places clamp family instances anchored to a planar face the user picks, one clamp per selected
' circular pipe or duct, until the user presses ESC. Execute reads the clamp settings, resolves
' the picked face, re-matching it when the host is an unmodified family instance, and takes the
' face's UV midpoint as a reference point. Each selected conduit gets a clamp at the orthogonal
' projection of that point onto the conduit, and CsPlaceClampUtils.ControlValues checks the line
' from there to the face. Problems open ShowErrorDialog_0 or ShowErrorDialog_1, whose command
' links choose between retrying, placing anyway or cancelling. Each clamp is built in its own
' transaction, so clamps committed earlier stay in the model.
Imports System.Collections.Generic
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Structure
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common
Imports Gravity.API.DataExtention
Imports Gravity.API.DataStorageSettings
Namespace Gravity.API.ModularSupportSystem

    ''' <summary>
    ''' Manual transaction mode means Revit opens no transaction for the command, so Execute must
    ''' start, commit or roll back its own, one per clamp.
    ''' </summary>
    <Transaction(TransactionMode.Manual)>
    <Regeneration(RegenerationOption.Manual)>
    <Journaling(JournalingMode.UsingCommandData)>
    Public Class CmdPlaceOnFaceClamp
        Implements IExternalCommand

        Implements IExternalCommandAvailability
        Dim MaxProximity As Double = 200.0

        Public Function Execute(commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Autodesk.Revit.UI.Result Implements IExternalCommand.Execute
            Dim Count As Integer = 0
            Dim iUiApp As UIApplication = commandData.Application
            Dim iUiDoc As UIDocument = iUiApp.ActiveUIDocument
            Dim iApp As Application = iUiApp.Application
            Dim iDoc As Document = iUiDoc.Document
            Dim iSel As Autodesk.Revit.UI.Selection.Selection = iUiDoc.Selection
            Dim status As String = String.Empty
            Dim iRevitVersion As String = iApp.VersionNumber
            ' Settings are loaded before any selection, so a cancelled or broken settings load
            ' ends the command before the user is asked to pick anything.
            Dim cSettings As New CsClampUtils(iDoc, BuiltInSettings.ClampSettings)
            If cSettings.IsCanceled Then Return Result.Cancelled
            If cSettings.Status = ClampStatus.SettingsError Then Return Result.Failed
            Dim iFamilySymbol As FamilySymbol = cSettings.FilterSymbol
            Dim iAngleClamp As Double = cSettings.AngleClamp

            Dim iAnchor As Element = Nothing
            Dim iAnchorFace As Face = Nothing
            Dim iAnchorFaceRef As Reference = Nothing
            Dim pAnchorIntersection As XYZ = XYZ.Zero
            Dim pIsCanceled As Boolean = False
            Dim msg As String

            '******************* Is Canceled ? ********************************************
            '******************* Select the planar face parent or a parent's child ********
            msg = "Veuillez choisir une face plane pour définir l'ancrage du collier. ESC pour annuler."
            ' SelectFace fills iAnchorFaceRef through its ByRef argument and sets pIsCanceled; the
            ' reference is what identifies the anchor element and is later stored with each clamp.
            iAnchorFace = CsSelectionGeometrieUtils.SelectFace(iUiDoc, iAnchorFaceRef, msg, pIsCanceled)

            If pIsCanceled = True Then Return Result.Cancelled

            iAnchor = iDoc.GetElement(iAnchorFaceRef)
            ' TryCast leaves iPlanarFace as Nothing when the picked face is curved, which the
            ' check after the remapping turns into a Failed result.
            Dim iPlanarFace As PlanarFace = TryCast(iAnchor.GetGeometryObjectFromReference(iAnchorFaceRef), PlanarFace)
            Dim iOption As New Options With {
                           .ComputeReferences = True,
                           .DetailLevel = ViewDetailLevel.Fine,
                           .IncludeNonVisibleObjects = False
                           }


            ' This is a type test, so classes derived from FamilyInstance also get the
            ' remapping below.
            If TypeOf iAnchor Is FamilyInstance Then
                Dim iFI As FamilyInstance = TryCast(iAnchor, FamilyInstance)

                ' HasModifiedGeometry returning False means the instance shows its family symbol's
                ' geometry, so the face is looked up again through FindPlanarFaceMatching, using
                ' the instance placement transform and the face Id.
                If iFI IsNot Nothing And iFI.HasModifiedGeometry() = False Then

                    Dim iTransform As Transform = GetInstanceTransform(iDoc.GetElement(iAnchorFaceRef))
                    iPlanarFace = CsPlaceClampUtils.FindPlanarFaceMatching(iDoc.GetElement(iAnchorFaceRef), iPlanarFace, iPlanarFace.Id, iTransform)
                End If
            End If

            ' A non-planar pick or a failed match ends the command here, before any conduit is
            ' selected.
            If iPlanarFace Is Nothing Then Return Result.Failed


            ' The face centre is computed once and reused as the projection source for every
            ' conduit selected in the loop below.
            Dim iPlanarFacePosition As XYZ = GetCenterFace(iPlanarFace)
            Dim iAnchorFaceStableRepresentation As String = String.Empty
            ' The stable representation string lets the stored anchor data point back to this
            ' exact face after the command ends.
            If iAnchorFaceRef IsNot Nothing Then iAnchorFaceStableRepresentation = iAnchorFaceRef.ConvertToStableRepresentation(iDoc)

            ' Each Continue Do below targets the inner conduit loop, not this one, so a rejected
            ' conduit only restarts the selection prompt.
            Do While True
                Dim iConduitType As SelectedConduitType = SelectedConduitType.None
                Dim iClamp As FamilyInstance = Nothing

                Dim iPipeOrDuct As New CsSelectionPipeOrDuctUtils(iUiDoc, "Sélectionnez un Tuyau ou une Gaine circulaire...")
                Do While iPipeOrDuct.IsCanceled = False

                    ' Count tells the first selection from later ones: ESC before any clamp is
                    ' placed cancels the command, while ESC after at least one committed clamp
                    ' reports success.
                    If Count = 0 Then
                        iPipeOrDuct.SelectPipeOrDuct()
                        If iPipeOrDuct.IsCanceled = True Then Return Result.Cancelled
                    Else
                        iPipeOrDuct.SelectionMessage = "Sélectionnez un Tuyau ou une Gaine circulaire, <ESC> pour terminer..."
                        iPipeOrDuct.SelectPipeOrDuct()
                        If iPipeOrDuct.IsCanceled = True Then Return Result.Succeeded
                    End If

                    iConduitType = iPipeOrDuct.SelectionType

                    '********************************** Is canceled ? *********************************************************************


                    Dim iClampPosition As XYZ = XYZ.Zero
                    Dim pPositionLine As Line = Nothing
                    Dim iTransDoc As Transaction

                    If pIsCanceled = False Then

                        Dim iPlanFace As PlanarFace = TryCast(iAnchorFace, PlanarFace)

                        ' The 45 degree value is the angle limit passed to ControlValues; it does
                        ' not come from cSettings.
                        Dim iAnchorAngleClamp As Double = 45.0
                        ' recherche si le collier est sur la face plane
                        Dim searchFace As Double = iPipeOrDuct.DiameterInmm / 2.0 + 30 'tolerence

                        ' The clamp sits on the conduit at the point nearest to the face centre,
                        ' so its position changes with each conduit while the face stays fixed.
                        iClampPosition = CsPlaceClampUtils.GetOrthogonalProjection(iPipeOrDuct, iPlanarFacePosition)

                        Dim pMaxProximity = 0.0
                        ' GetIntersectionFace returns Nothing when the point does not meet the
                        ' face, and that Nothing is what bIsOnFace tests.
                        pAnchorIntersection = CsIntersectionUtils.GetIntersectionFace(iPlanarFace, iClampPosition, pMaxProximity)

                        Dim bIsOnFace As Boolean = Not pAnchorIntersection Is Nothing

                        If bIsOnFace = True Then
                            Dim iClampProx As Double = UnitsExtensionMethods.FeetToCentimeter(pMaxProximity)

                            ' Line.CreateBound rejects coincident or too-close end points, so a
                            ' projection that already lies on the face is reported as an error
                            ' instead of building a zero-length line.
                            If CsGeometrieUtils.IsEqual(iClampPosition, pAnchorIntersection) = False Then
                                pPositionLine = Line.CreateBound(iClampPosition, pAnchorIntersection)
                            Else
                                Dim iMessage = New TaskDialog("Place des colliers au millieu d'une Face...")
                                Dim iResult As TaskDialogResult = ShowErrorDialog_0("Impossible de placer un collier sur la Face sélectionnée !.", status, iMessage)
                                If iResult = TaskDialogResult.CommandLink1 Then Continue Do
                                If iResult = TaskDialogResult.CommandLink2 Then Return Result.Cancelled
                            End If

                            ' ControlValues judges the anchor line against the conduit direction,
                            ' the 45 degree limit and the search tolerance, and writes its
                            ' explanation into status for the dialog text.
                            Select Case CsPlaceClampUtils.ControlValues(iPipeOrDuct.Vector, pPositionLine, iAnchorAngleClamp, searchFace, status)

                                Case CsPlaceClampUtils.TypeError.None
                                ' Parallel or perpendicular anchor lines cannot be placed; the
                                ' line is cleared and the user either picks another conduit or
                                ' cancels everything.
                                Case CsPlaceClampUtils.TypeError.IsParallel, CsPlaceClampUtils.TypeError.IsPerpendicular
                                    pPositionLine = Nothing
                                    Dim iMessage = New TaskDialog("Place des colliers au millieu d'une Face...")
                                    Dim iResult As TaskDialogResult = ShowErrorDialog_0("Impossible de placer un collier sur la Face sélectionnée !.", status, iMessage)
                                    If iResult = TaskDialogResult.CommandLink1 Then Continue Do
                                    If iResult = TaskDialogResult.CommandLink2 Then Return Result.Cancelled

                                ' A too-short anchor is only a warning: CommandLink1 falls out of
                                ' the Select and goes on to place the clamp, CommandLink2 picks
                                ' another conduit, CommandLink3 cancels.
                                Case CsPlaceClampUtils.TypeError.TooShort
                                    Dim iMessage = New TaskDialog("Place des colliers au millieu d'une Face...")
                                    Dim iResult As TaskDialogResult = ShowErrorDialog_1("Placer un collier sur la Face sélectionnée !.", status, iMessage)
                                    If iResult = TaskDialogResult.CommandLink1 Then
                                    ElseIf iResult = TaskDialogResult.CommandLink2 Then
                                        Continue Do
                                    ElseIf iResult = TaskDialogResult.CommandLink3 Then
                                        Return Result.Cancelled
                                    End If
                            End Select
                        End If

                        ' With no intersection, status is overwritten with a fixed explanation
                        ' before the dialog opens.
                        If bIsOnFace = False Then
                            iPlanFace.Intersect(iPipeOrDuct.Curve)
                            status = "Aucune intersection entre le tuyau et la Face sélectionnée !." & vbCrLf & "L'ancrage du collier n'est pas perpendiculaire à la face ou en dehors de la face !."
                            Dim iMessage = New TaskDialog("Place des colliers au millieu d'une Face...")
                            Dim iResult As TaskDialogResult = ShowErrorDialog_0("Impossible de placer un collier sur la Face sélectionnée !.", status, iMessage)
                            If iResult = TaskDialogResult.CommandLink1 Then
                                Continue Do
                            ElseIf iResult = TaskDialogResult.CommandLink2 Then
                                Return Result.Cancelled
                            End If
                        End If
                    End If
                    ' Si le collier est posé à zero d'une canalisation verticale, on recheche un collier circulaire de force 1, sinon rectangulaire
                    iFamilySymbol = CsPlaceClampUtils.GetClampFamilySymbol(iDoc, cSettings, iPipeOrDuct.DiameterInmm, iConduitType)
                    If iFamilySymbol Is Nothing Then Return Result.Cancelled

                    Dim iDataExt = New CsClampDataExtention(iDoc, iRevitVersion, iPipeOrDuct)
                    iDataExt.PromptMessage = "Place des colliers au millieu d'une Face..."
                    iDataExt.ExternalMessage = message
                    ' Extension data is prepared before the transaction starts, so a failure here
                    ' leaves the model untouched.
                    If iDataExt.GetDataExtention(status) = False Then Return Result.Failed

                    iTransDoc = New Transaction(iDoc)

                    Try
                        iTransDoc.Start("Place des colliers au millieu d'une Face")

                        ' Z is made relative to the conduit's level elevation because the instance
                        ' is placed on that level; for a clamp at 12.0 ft on a level at 10.0 ft
                        ' the point passed is 2.0 ft.
                        Dim iPoint As New XYZ(iClampPosition.X, iClampPosition.Y, iClampPosition.Z - iPipeOrDuct.LevelPipe.ProjectElevation)
                        Dim pointText = UnitsExtensionMethods.XyzToString(iPoint, UnitDisplayType.Meters)


                        ' A symbol must be active before an instance of it can be created, so
                        ' Activate comes before NewFamilyInstance.
                        iFamilySymbol.Activate()
                        iClamp = iDoc.Create.NewFamilyInstance(iPoint, iFamilySymbol, iPipeOrDuct.LevelPipe, StructuralType.NonStructural)
                        Dim iLocClamp As LocationPoint = TryCast(iClamp.Location, LocationPoint)
                        pointText = UnitsExtensionMethods.XyzToString(iLocClamp.Point, UnitDisplayType.Meters)

                        ' Regenerating first makes the location point read below reflect the
                        ' instance as actually placed.
                        iDoc.Regenerate()

                        iLocClamp = TryCast(iClamp.Location, LocationPoint)
                        pointText = UnitsExtensionMethods.XyzToString(iLocClamp.Point, UnitDisplayType.Meters)
                        Dim iParam As Parameter = iClamp.LookupParameter("d")
                        ' Revit stores lengths in feet internally, so the diameter is written in
                        ' feet to the family's "d" parameter when the family has one.
                        If iParam IsNot Nothing Then iParam.[Set](iPipeOrDuct.DiameterInFeet)

                        ' Any gap between where Revit put the instance and the computed clamp
                        ' position is removed by moving it by the difference vector.
                        If CsGeometrieUtils.IsEqual(iLocClamp.Point, iClampPosition) = False Then iClamp.Location.[Move](iClampPosition - iLocClamp.Point)

                        ' Orientation comes after the move, and SetAngleClamp receives the anchor
                        ' line, which is the one ControlValues accepted or the user chose to keep.
                        CsPlaceClampUtils.ClampTransform(iDoc, iClamp, iPipeOrDuct)
                        CsPlaceClampUtils.SetAngleClamp(iDoc, iClamp, iPipeOrDuct, pPositionLine)
                        If iPipeOrDuct.PipeElement IsNot Nothing OrElse iPipeOrDuct.DuctElement IsNot Nothing Then

                            Dim iRefFace As New List(Of ElementId)() From {
                               iAnchorFaceRef.ElementId
                           }

                            ' The anchor data ties the clamp to the face stable representation,
                            ' the intersection point and the anchor element Id; a failed write
                            ' rolls back this clamp and fails the command.
                            iDataExt.SetDataExtention(iAnchorFaceStableRepresentation, iClamp, pAnchorIntersection, iRefFace, status)
                            If iDataExt.WriteDatasSuccess = False Then
                                iTransDoc.RollBack()
                                Return Result.Failed
                            End If


                            ' Only duct and pipe selections copy system parameters onto the clamp;
                            ' any other conduit type skips this step.
                            Select Case iConduitType
                                Case SelectedConduitType.Gaine
                                    CsPlaceClampUtils.SetDuctSystemParameters(iClamp, iPipeOrDuct.DuctElement)
                                Case SelectedConduitType.Tuyau
                                    CsPlaceClampUtils.SetPipeSystemParameters(iClamp, iPipeOrDuct.PipeElement)
                            End Select

                        End If

                        iTransDoc.Commit()
                    Catch ex As System.Exception
                        iTransDoc.RollBack()
                        message = message & ex.ToString()
                        Return Result.Failed
                    Finally
                        ' Dispose runs on every path, including the returns inside the Try, so no
                        ' transaction object is left open.
                        iTransDoc.Dispose()
                    End Try
                    ' Count is raised only after a commit, so a retried or rejected conduit does
                    ' not change the meaning of ESC.
                    Count += 1
                Loop

                Return Result.Succeeded
            Loop

        End Function
        Public Function IsCommandAvailable(applicationData As UIApplication, _
               selectedCategories As CategorySet) As Boolean _
               Implements IExternalCommandAvailability.IsCommandAvailable

            ' return false if there are no open documents, 
            ' the active document is null or the active document 
            ' is family document

            If (Not applicationData.ActiveUIDocument Is Nothing) Then
                Return (Not applicationData.ActiveUIDocument.Document.IsFamilyDocument)
            Else
                Return False
            End If

        End Function
        'Get the transformation of instance placement
        Private Function GetInstanceTransform(El As Element) As Transform
            ' Execute calls this only for a FamilyInstance anchor, which is an Instance, so the
            ' cast succeeds there.
            Dim iInst As Instance = TryCast(El, Instance)
            Return iInst.GetTransform()
        End Function
        'Get the host's solids whose faces can host the family instance
        Private Function GetPlanarFacesFromElement(El As Element, options As Options, InstGeom As Boolean) As List(Of PlanarFace)
            Dim iSolids As List(Of Solid) = GetSolidsFromElement(El, options, InstGeom)

            ' The face type is compared exactly with PlanarFace, so only faces whose runtime type
            ' is PlanarFace are kept.
            Return (From sl As Solid In iSolids From slf As Face In sl.Faces Where slf.[GetType]() = GetType(PlanarFace) Select slf).Cast(Of PlanarFace)().ToList()
        End Function
        'Get the solids from an element
        Private Function GetSolidsFromElement(El As Element, options As Options, InstGeom As Boolean) As List(Of Solid)
            Dim geomElem As GeometryElement = El.[Geometry](options)
            Return GetSolids(geomElem, InstGeom)
        End Function


        ''' <summary>
        ''' Collects solids directly in the geometry and recurses into every GeometryInstance; an
        ''' element with no solids yields an empty list.
        ''' </summary>
        Private Function GetSolids(geomElem As GeometryElement, instGeom As Boolean) As List(Of Solid)


            ' Exact type comparison keeps only objects whose runtime type is Solid and drops
            ' curves, meshes and points.
            Dim solidsGeoms = (From J In geomElem Where J.[GetType]() = GetType(Solid) Let S = CType(J, Solid) Select S)
            Dim instGeoms = (From J In geomElem Where J.[GetType]() = GetType(GeometryInstance) Let GI = CType(J, GeometryInstance) Select GI)
            Dim iSolids As List(Of Solid) = solidsGeoms.ToList()

            ' Get the solids from all geometry instances
            For Each geomInst As GeometryInstance In instGeoms
                Dim geomElemInst As GeometryElement = Nothing
                ' instGeom picks instance geometry, which is in model coordinates, or symbol
                ' geometry, which is in the family's own coordinates.
                If instGeom Then

                    geomElemInst = geomInst.GetInstanceGeometry()
                Else
                    geomElemInst = geomInst.GetSymbolGeometry()
                End If

                ' Nested levels are always read as symbol geometry because the recursive call
                ' passes False.
                Dim solidTraversed As List(Of Solid) = GetSolids(geomElemInst, False)
                If solidTraversed.Count > 0 Then iSolids.AddRange(solidTraversed)
            Next

            Return iSolids
        End Function
        Private Function GetCenterFace(iFace As Face) As XYZ

            ' The midpoint of the face's UV bounding box is used as its centre; for a UV box from
            ' (0,0) to (4,2) the point evaluated is (2,1), which can fall outside a
            ' non-rectangular face.
            Dim uv As UV = (iFace.GetBoundingBox().Max + iFace.GetBoundingBox().Min) / 2.0
            Dim pos As XYZ = iFace.Evaluate(uv)
            iFace.ComputeDerivatives(uv)
            Dim iPlanarFace As PlanarFace = iFace
            Dim o = iPlanarFace.Origin

            Return pos
        End Function

        ''' <summary>
        ''' Configures the caller's dialog with two choices, continue with other conduits or cancel
        ''' everything; with cancellation disabled the user must pick a command link.
        ''' </summary>
        Private Function ShowErrorDialog_0(title As String, message As String, ByRef td As TaskDialog) As TaskDialogResult
            Dim iTask As TaskDialog = td
            iTask.Id = "{696dfbf4-8d29-4457-a98b-444c6df850a0}"
            iTask.MainIcon = TaskDialogIcon.TaskDialogIconError
            iTask.TitleAutoPrefix = False
            iTask.AllowCancellation = False
            iTask.MainInstruction = title
            iTask.MainContent = message
            iTask.ExpandedContent = "Impossible de placer un collier sur cette Face !."

            iTask.FooterText = "Choisissez l'action à exécuter..."


            iTask.AddCommandLink(TaskDialogCommandLinkId.CommandLink1, "Continuer en choisissant d'autres canalisations...")
            iTask.AddCommandLink(TaskDialogCommandLinkId.CommandLink2, "Tout Annuler...")

            iTask.DefaultButton = TaskDialogResult.CommandLink1
            Return td.Show()
        End Function
        ''' <summary>
        ''' Warning variant with a third choice, CommandLink1 places the clamp anyway, and that is
        ''' the default button, so CommandLink2 and CommandLink3 map to continue and cancel.
        ''' </summary>
        Private Function ShowErrorDialog_1(title As String, message As String, ByRef td As TaskDialog) As TaskDialogResult
            Dim iTask As TaskDialog = td
            ' Both dialogs share the same Id string, so Revit treats them as one dialog identity.
            iTask.Id = "{696dfbf4-8d29-4457-a98b-444c6df850a0}"
            iTask.MainIcon = TaskDialogIcon.TaskDialogIconWarning
            iTask.TitleAutoPrefix = False
            iTask.AllowCancellation = False
            iTask.MainInstruction = title
            iTask.MainContent = message
            iTask.ExpandedContent = "Placer un collier sur cette Face !."

            iTask.FooterText = "Choisissez l'action à exécuter..."


            iTask.AddCommandLink(TaskDialogCommandLinkId.CommandLink1, "Placer quand même le collier et Continuer...")
            iTask.AddCommandLink(TaskDialogCommandLinkId.CommandLink2, "Continuer en choisissant d'autres canalisations...")
            iTask.AddCommandLink(TaskDialogCommandLinkId.CommandLink3, "Tout Annuler...")

            iTask.DefaultButton = TaskDialogResult.CommandLink1
            Return td.Show()
        End Function
    End Class
End Namespace
