' Places clamp family instances on picked pipes or circular ducts, each anchored to one planar
' face that the user picks first. Execute first makes sure a non-template 3D view exists. It then
' reads the clamp settings, resolves the picked face to a PlanarFace, and loops over pipe or duct
' picks. For each pick it chooses a symbol by diameter and builds a line from the conduit's median
' point to the face, rejecting it if the checks fail or it is longer than MaxProximity. It then
' places, moves, orients and angles the clamp and writes its data, all in one transaction per
' clamp. The helper methods build that line, find the face centre, collect planar faces and
' solids, and show the two error dialogs.
#Region "Imports"

Imports System.Collections.Generic
Imports System.Linq
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.DB.Electrical
Imports Autodesk.Revit.DB.Structure
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Gravity.API.Common
Imports Gravity.API.DataStorageSettings

#End Region

Namespace Gravity.API.ModularSupportSystem
    ''' <summary>
    ''' Manual transaction mode lets Execute open its own transactions: one to create the 3D view
    ''' and one per clamp, so each clamp commits or rolls back on its own.
    ''' </summary>
    <TransactionAttribute(TransactionMode.Manual)>
    <RegenerationAttribute(RegenerationOption.Manual)>
    <JournalingAttribute(JournalingMode.UsingCommandData)>
    Public Class CmdPlaceFormworkClampFace
        Implements IExternalCommand
        Implements IExternalCommandAvailability

        ''' <summary>
        ''' Upper limit, in centimetres, on the anchor line length; Execute compares it with the
        ''' line length converted from feet, and the over-length dialog quotes it.
        ''' </summary>
        Private MaxProximity As Double = 60.0

        ''' <summary>
        ''' Returns Cancelled on a settings cancel, ESC at the first pick, no matching symbol or
        ''' "Tout Annuler". Returns Failed on a settings error, an unresolved face, a data-extension
        ''' failure or an exception. Returns Succeeded when ESC is pressed after at least one clamp
        ''' was committed.
        ''' </summary>
        Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result _
        Implements IExternalCommand.Execute
            Dim uiapp As UIApplication = commandData.Application
            Dim uidoc As UIDocument = uiapp.ActiveUIDocument
            Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
            Dim doc As Document = uidoc.Document
            Dim sel = uidoc.Selection

            Dim DataExternal = String.Empty
            Dim VersionApplication = app.VersionNumber

            '======================================= check 3d Views ====================================================
            If Not CsViewUtils.View3DNoTemplateExist(doc) Then
                ' The view is created and committed in its own transaction before any selection;
                ' if this throws, the command stops with the exception text in message.
                Try
                    Using ts As Transaction = New Transaction(doc, "Création d'une vue 3D")

                        ts.Start()
                        CsViewUtils.CreateView3D(doc)
                        ts.Commit()
                    End Using
                Catch ex As Exception
                    message = ex.Message
                    Return Result.Failed
                End Try
            Else
                Dim collector As New FilteredElementCollector(doc)
                ' First would throw if no non-template 3D view existed, but this branch runs only
                ' when View3DNoTemplateExist reported one.
                Dim First3dView = collector.OfClass(GetType(View3D)).Cast(Of View3D).First(Function(v3) v3.IsTemplate = False)
            End If

            Dim frm As New CsClampUtils(doc, BuiltInSettings.CONCRETE)
            ' Cancellation is tested before the settings-error status, so a cancelled settings
            ' step returns Cancelled even if Status is also an error.
            If frm.IsCanceled Then
                Return Autodesk.Revit.UI.Result.Cancelled
            ElseIf (frm.Status = ClampStatus.SettingsError) Then
                Return Autodesk.Revit.UI.Result.Failed
            End If
            ' Only a starting value; each loop pass replaces it with a symbol matched to the
            ' picked conduit's diameter.
            Dim ClampSymbol As FamilySymbol = frm.FilterSymbol

            ' Converts radians to degrees, e.g. an AngleClamp of π/4 gives 45.
            Dim AngleFace As Double = frm.AngleClamp * 180 / Math.PI
            Dim El As Element = Nothing
            Dim iFace As Face = Nothing
            Dim iRef As Reference = Nothing
            Dim PointRef As XYZ = XYZ.Zero
            Dim Cancel As Boolean = False
            Dim message1 As String = "Veuillez choisir une face plane pour définir l'ancrage du collier de dalle. ESC pour annuler."
            ' SelectFace fills iRef by reference and raises Cancel on ESC, so Cancel must be
            ' checked before iRef is used.
            iFace = CsSelectionGeometrieUtils.SelectFace(uidoc, iRef, message1, Cancel)
            If Cancel Then
                Return Autodesk.Revit.UI.Result.Cancelled
            End If
            El = doc.GetElement(iRef)
            ' TryCast leaves pFace as Nothing for a non-planar face, which makes the command fail
            ' below.
            Dim pFace As PlanarFace = TryCast(El.GetGeometryObjectFromReference(iRef), PlanarFace)

            Dim Options As New Options With {
                    .ComputeReferences = True,
                    .DetailLevel = ViewDetailLevel.Fine,
                    .IncludeNonVisibleObjects = False
                }
            Dim InsTransform As Transform = Nothing
            ' For an unmodified family instance, the face from the reference is replaced by the
            ' face FindPlanarFaceMatching returns, given the instance transform.
            If TypeOf El Is FamilyInstance Then
                Dim fInst As FamilyInstance = CType(El, FamilyInstance)
                If fInst IsNot Nothing And Not fInst.HasModifiedGeometry() AndAlso pFace IsNot Nothing Then
                    InsTransform = GetInstanceTransform(doc.GetElement(iRef))
                    pFace = CsPlaceClampUtils.FindPlanarFaceMatching(doc.GetElement(iRef), pFace, pFace.Id, InsTransform)
                End If
            End If
            If pFace Is Nothing Then
                Return Result.Failed
            End If
            Dim PointCenterFace As XYZ = GetCenterFace(pFace)

            Dim RefFace As String = String.Empty
            If iRef IsNot Nothing Then
                ' The stable representation string of the anchor face is passed to
                ' SetDataExtention with every clamp placed in the loop.
                RefFace = iRef.ConvertToStableRepresentation(doc)
            End If
            Dim typeConduit As SelectedConduitType = Nothing
            Dim j As Integer = 0
            ' One selection helper is reused for every pick; its IsCanceled flag both ends the
            ' loop and decides the return value.
            Dim SelectedPipeOrDuct As New CsSelectionPipeOrDuctUtils(uidoc, "Piquez un point sur une Canalisation ou une Gaine circulaire")

            ' Revit Family Framwing Clamp
            While Not (SelectedPipeOrDuct.IsCanceled)
                ' j counts committed clamps, so ESC on the very first pick cancels the command,
                ' while ESC on a later pick ends it normally.
                If (j = 0) Then
                    SelectedPipeOrDuct.SelectPipeOrDuct()
                    If SelectedPipeOrDuct.IsCanceled Then
                        Return Autodesk.Revit.UI.Result.Cancelled
                    End If
                Else
                    SelectedPipeOrDuct.SelectionMessage = "Piquez un point sur une Canalisation ou une Gaine circulaire, <ESC> pour terminer..."
                    SelectedPipeOrDuct.SelectPipeOrDuct()
                    If SelectedPipeOrDuct.IsCanceled Then
                        Return Autodesk.Revit.UI.Result.Succeeded
                    End If
                End If
                typeConduit = SelectedPipeOrDuct.SelectionType
                ' The symbol is chosen from the settings, the diameter in millimetres and the
                ' conduit type. Nothing cancels the whole command, but clamps already committed in
                ' earlier passes stay in the model.
                ClampSymbol = CsPlaceClampUtils.GetClampFamilySymbol(doc, frm, SelectedPipeOrDuct.DiameterInmm, typeConduit)
                If (ClampSymbol Is Nothing) Then
                    Return Autodesk.Revit.UI.Result.Cancelled
                End If

                ' A new data helper is built for each pick and bound to the current selection; a
                ' false result from GetDataExtention fails the command before anything is placed.
                Dim dxs = New CsClampDataExtention(doc, VersionApplication, SelectedPipeOrDuct) With {
                          .PromptMessage = "Place sur une canalisation des colliers de dalle , ancrages sur une face...",
                          .ExternalMessage = message
                }
                If (dxs.GetDataExtention(DataExternal) = False) Then
                    Return Autodesk.Revit.UI.Result.Failed
                End If
                ' The median point is both the clamp insertion point and the start of the anchor
                ' line.
                Dim FamilyPoint As XYZ = SelectedPipeOrDuct.MedianLinePoint
                Dim sFamilyPoint As String = UnitsExtensionMethods.XyzToString(FamilyPoint, UnitDisplayType.Metric)

                ' DataExternal is the ByRef error-message argument here, so text set by a failed
                ' projection or check ends up in it.
                Dim L As Line = Me.CalculateLinePlanarFace(SelectedPipeOrDuct, iFace, iRef, DataExternal)

                ' Nothing means the face projection failed or ControlValues reported an error;
                ' "Continuer" moves on to the next pick without placing, and "Tout Annuler" ends
                ' the command.
                If (L Is Nothing) Then
                    Dim myDialog As TaskDialog = New TaskDialog("Place des colliers de dalle") ' Set Title.
                    Const msgError As String = "Impossible de placer un collier à ce point !."
                    Dim answer = ShowErrorDialog("Place des colliers de dalle", msgError, myDialog)
                    If (answer = Autodesk.Revit.UI.TaskDialogResult.CommandLink1) Then
                        Continue While
                    ElseIf (answer = Autodesk.Revit.UI.TaskDialogResult.CommandLink2) Then
                        Cancel = True
                        Return Autodesk.Revit.UI.Result.Cancelled
                    End If
                End If

                ' Example: a line of 2.3 ft is 2.3 × 30.48 ≈ 70.1 cm, which is over 60, so the
                ' dialog is shown and the clamp is not placed unless the user picks again.
                If (L.Length.FeetToCentimeter() > MaxProximity) Then
                    Dim myDialog As TaskDialog = New TaskDialog("Place des colliers de dalle") ' Set Title.
                    Dim msgError As String = $"Hauteur trop grande {L.Length.FeetToCentimeter(2)}cm !."
                    Dim answer = ShowMaxProxyDialog("Place des colliers de dalle", msgError, myDialog)
                    If (answer = Autodesk.Revit.UI.TaskDialogResult.CommandLink1) Then
                        Continue While
                    ElseIf (answer = Autodesk.Revit.UI.TaskDialogResult.CommandLink2) Then
                        Cancel = True
                        Return Autodesk.Revit.UI.Result.Cancelled
                    End If
                End If

                ' Place Clamp under conduit
                '**************************************************************************************************
                Dim t As Transaction = New Transaction(doc)
                Try
                    t.Start("Place formwork Clamp")
                    ' A family symbol must be active before an instance of it can be created.
                    ClampSymbol.Activate()
                    Dim clampInstance As FamilyInstance = doc.Create.NewFamilyInstance(FamilyPoint, ClampSymbol, SelectedPipeOrDuct.LevelPipe, StructuralType.NonStructural)
                    Dim clampPointLocation As LocationPoint = TryCast(clampInstance.Location, LocationPoint)
                    sFamilyPoint = UnitsExtensionMethods.XyzToString(clampPointLocation.Point, UnitDisplayType.Metric)
                    ' The location is read again after regeneration so the comparison with the
                    ' median point below uses the regenerated position.
                    doc.Regenerate()
                    clampPointLocation = TryCast(clampInstance.Location, LocationPoint)
                    sFamilyPoint = UnitsExtensionMethods.XyzToString(clampPointLocation.Point, UnitDisplayType.Metric)
                    ' Adjust Distance diameter conduit
                    Dim clampParameterDiameter As Parameter = clampInstance.LookupParameter("d")
                    If (clampParameterDiameter IsNot Nothing) Then
                        clampParameterDiameter.[Set](SelectedPipeOrDuct.DiameterInFeet)
                    End If
                    ' If regeneration left the clamp off the median point, it is moved by the
                    ' difference vector so its origin lands exactly on that point.
                    If Not (CsGeometrieUtils.IsEqual(clampPointLocation.Point, SelectedPipeOrDuct.MedianLinePoint)) Then
                        clampInstance.Location.Move(SelectedPipeOrDuct.MedianLinePoint - clampPointLocation.Point)
                    End If
                    ' Orientation and then the angle from the anchor line are applied only after
                    ' the move, so both work from the clamp sitting on the median point.
                    CsPlaceClampUtils.ClampTransform(doc, clampInstance, SelectedPipeOrDuct)
                    Dim ptClampLocation As XYZ = TryCast(clampInstance.Location, LocationPoint).Point
                    sFamilyPoint = UnitsExtensionMethods.XyzToString(ptClampLocation, UnitDisplayType.Metric)
                    CsPlaceClampUtils.SetAngleClamp(doc, clampInstance, SelectedPipeOrDuct, L)
                    ' Write Datas
                    If (SelectedPipeOrDuct.PipeElement IsNot Nothing OrElse SelectedPipeOrDuct.DuctElement IsNot Nothing) Then
                        Dim DependencyIds As List(Of ElementId) = New List(Of ElementId) From {
                        iRef.ElementId
                    }
                        dxs.SetDataExtention(RefFace, clampInstance, PointRef, DependencyIds, DataExternal)
                        ' A failed write undoes this clamp's placement before the command fails.
                        If (dxs.WriteDatasSuccess = False) Then
                            t.RollBack()
                            Return Autodesk.Revit.UI.Result.Failed
                        End If
                    End If
                    t.Commit()
                Catch ex As Exception
                    t.RollBack()
                    message = message & ex.ToString()
                    Return Autodesk.Revit.UI.Result.Failed
                End Try
                ' Only passes that reach the commit increment j; the Continue While paths skip it.
                j += 1
            End While
            Return Result.Succeeded
        End Function ' Execute

        ''' <summary>
        ''' The command is offered only when a document is open and it is a project, not a family
        ''' document.
        ''' </summary>
        Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
            If applicationData.ActiveUIDocument Is Nothing Then Return False
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        End Function

        ''' <summary>
        ''' Projects the conduit's median point onto the face and returns the line from that point
        ''' to its projection, or Nothing if the projection fails or ControlValues reports any
        ''' error. A 45 degree angle and a radius in millimetres are passed as the limits.
        ''' </summary>
        Private Function CalculateLinePlanarFace(ByVal SelectedPipeOrDuct As CsSelectionPipeOrDuctUtils, ByVal eFace As Face, ByVal eReference As Reference, ByRef ErrorMessage As String) As Line
            Dim L As Line = Nothing
            Dim pFace As PlanarFace = CType(eFace, PlanarFace)
            Dim Angle As Double = 45.0
            ' Example: a 100 mm conduit gives 100 / 2 + 30 = 80 mm.
            Dim RadiusCylinder = SelectedPipeOrDuct.DiameterInmm / 2 + 30.0
            ' pippe as a circle
            Dim sMedianLinePointPipe As String
            sMedianLinePointPipe = UnitsExtensionMethods.PointToString(SelectedPipeOrDuct.MedianLinePoint, UnitDisplayType.Imperial)
            ' Face.Project returns Nothing when the point cannot be projected onto the face, which
            ' sends control to the no-intersection branch.
            Dim lprojFace As IntersectionResult = eFace.Project(SelectedPipeOrDuct.MedianLinePoint)
            If (lprojFace IsNot Nothing) Then
                ' point origin projeté dans face sélectionnée
                Dim p As XYZ = lprojFace.XYZPoint
                Dim sprojPoint As String = UnitsExtensionMethods.XyzToString(p, UnitDisplayType.Metric)
                Dim sDistance As String = UnitsExtensionMethods.FeetToUnit(lprojFace.Distance, UnitDisplayType.Metric, 4)
                eFace.IsInside(New UV(SelectedPipeOrDuct.PickedPoint.X, SelectedPipeOrDuct.PickedPoint.Y), lprojFace)
                ' CreateBound rejects endpoints closer than Revit's short-curve tolerance, so a
                ' median point lying on the face raises an exception here.
                L = Line.CreateBound(SelectedPipeOrDuct.MedianLinePoint, p)
                ' Any result other than TypeError.None discards the line, so the caller sees the
                ' same Nothing as for a failed projection.
                If (CsPlaceClampUtils.ControlValues(SelectedPipeOrDuct.Vector, L, Angle, RadiusCylinder, ErrorMessage) <> CsPlaceClampUtils.TypeError.None) Then
                    L = Nothing
                End If
            Else
                eFace.Intersect(SelectedPipeOrDuct.Curve)
                lprojFace = eFace.Project(SelectedPipeOrDuct.MedianLinePoint)
                lprojFace = pFace.Project(SelectedPipeOrDuct.MedianLinePoint)
                ' The caller receives this text through the ByRef argument, together with a
                ' Nothing line.
                ErrorMessage = "Aucune intersection entre le tuyau et la Face !."
            End If
            Return L
        End Function

        Private Function GetInstanceTransform(ByVal El As Element) As Transform
            ' CType throws for a non-instance element; Execute calls this only after checking that
            ' the element is a FamilyInstance.
            Dim inst As Instance = CType(El, Instance)
            Return inst.GetTransform()
        End Function

        ''' <summary>
        ''' Collects the planar faces of every solid found by GetSolidsFromElement, including solids
        ''' nested in geometry instances. The type test is an exact match, so only objects whose
        ''' runtime type is PlanarFace pass.
        ''' </summary>
        Private Function GetPlanarFacesFromElement(ByVal El As Element, ByVal options As Options, ByVal InstGeom As Boolean) As List(Of PlanarFace)
            Dim Solids As List(Of Solid) = Me.GetSolidsFromElement(El, options, InstGeom)
            Dim Faces = (
                From sl In Solids
                From slf In sl.Faces.Cast(Of Face)()
                Where slf.[GetType]() Is GetType(PlanarFace)
                Select slf).Cast(Of PlanarFace)().ToList()
            Return Faces
        End Function

        Private Function GetSolidsFromElement(ByVal El As Element, ByVal options As Options, ByVal InstGeom As Boolean) As List(Of Solid)
            Dim geomElement As GeometryElement = El.get_Geometry(options)
            Return Me.GetSolids(geomElement, InstGeom)
        End Function

        ''' <summary>
        ''' Recursive: the top level takes instance or symbol geometry as instGeom says, but every
        ''' nested call passes False, so deeper levels always use symbol geometry.
        ''' </summary>
        Private Function GetSolids(ByVal geomElem As GeometryElement, ByVal instGeom As Boolean) As List(Of Solid)
            ' First, get all the Solids at the current GeometryElement-level.
            Dim directSolids = (
                From J As GeometryObject In geomElem
                Where J.[GetType]() Is GetType(Solid)
                Let S As Solid = CType(J, Solid)
                Select S
            ).ToList()

            ' Second, find all the family instances which are contained
            ' at the current GeometryElement-level. Recurse into this
            ' method to collect the Solids they contain.
            Dim fromInstances = (
             From J As GeometryObject In geomElem
             Where J.[GetType]() Is GetType(GeometryInstance)
             Let GI As GeometryInstance = CType(J, GeometryInstance)
             Select GI
            )

            For Each i In fromInstances
                Dim instanceGeometry As GeometryElement = Nothing
                If instGeom Then
                    instanceGeometry = i.GetInstanceGeometry()
                Else
                    instanceGeometry = i.GetSymbolGeometry()
                End If
                Dim otherSolids As List(Of Solid) = Me.GetSolids(instanceGeometry, False)

                ' The recursive result is never Nothing, because ToList returns an empty list when
                ' there are no solids; the count test only skips empty additions.
                If otherSolids.Count > 0 Then
                    directSolids.AddRange(otherSolids)
                End If
            Next

            Return directSolids
        End Function

        ''' <summary>
        ''' Returns the point at the centre of the face's UV bounding box. For example, U from 0 to
        ''' 4 and V from 0 to 2 gives (2, 1), evaluated to XYZ. On a non-rectangular face this point
        ''' can lie outside the face itself.
        ''' </summary>
        Private Function GetCenterFace(ByVal iFace As Face) As XYZ
            Dim BoundingUV As UV = (iFace.GetBoundingBox().Max + iFace.GetBoundingBox().Min) / 2
            Dim PointCenterFace As XYZ = iFace.Evaluate(BoundingUV)
            Dim Derivatives As Transform = iFace.ComputeDerivatives(BoundingUV)
            Dim OriginFace As XYZ = CType(iFace, PlanarFace).Origin
            Return PointCenterFace
        End Function

        ''' <summary>
        ''' Dialog for an anchor line that is too long. Cancellation is disabled, so only the two
        ''' command links can close it, and "Continuer" is the default. The same TaskDialog instance
        ''' is passed in, configured and shown.
        ''' </summary>
        Private Function ShowMaxProxyDialog(ByVal title As String, ByVal message As String, ByRef td As TaskDialog) As Autodesk.Revit.UI.TaskDialogResult
            Dim myDialog As TaskDialog = td

            myDialog.Id = "{696dfbf4-8d29-4457-a98b-444c6df850a0}"
            myDialog.MainIcon = TaskDialogIcon.TaskDialogIconError
            myDialog.TitleAutoPrefix = False
            myDialog.AllowCancellation = False
            myDialog.MainInstruction = title
            myDialog.MainContent = message
            myDialog.ExpandedContent = $"La hauteur du collier est trop grande (Max {MaxProximity}cm) !."
            myDialog.FooterText = "Choisissez l'action à exécuter..."

            myDialog.AddCommandLink(TaskDialogCommandLinkId.CommandLink1, "Continuer...")
            myDialog.AddCommandLink(TaskDialogCommandLinkId.CommandLink2, "Tout Annuler...")
            myDialog.DefaultButton = Autodesk.Revit.UI.TaskDialogResult.CommandLink1
            Return td.Show()
        End Function

        ''' <summary>
        ''' Dialog shown when no valid anchor line could be built; it has the same layout and
        ''' choices as ShowMaxProxyDialog, with a different expanded text.
        ''' </summary>
        Private Function ShowErrorDialog(ByVal title As String, ByVal message As String, ByRef td As TaskDialog) As Autodesk.Revit.UI.TaskDialogResult
            Dim myDialog As TaskDialog = td

            myDialog.Id = "{696dfbf4-8d29-4457-a98b-444c6df850a0}"
            myDialog.MainIcon = TaskDialogIcon.TaskDialogIconError
            myDialog.TitleAutoPrefix = False
            myDialog.AllowCancellation = False
            myDialog.MainInstruction = title
            myDialog.MainContent = message
            myDialog.ExpandedContent = "Hauteur trop courte !."
            myDialog.FooterText = "Choisissez l'action à exécuter..."

            myDialog.AddCommandLink(TaskDialogCommandLinkId.CommandLink1, "Continuer...")
            myDialog.AddCommandLink(TaskDialogCommandLinkId.CommandLink2, "Tout Annuler...")

            myDialog.DefaultButton = Autodesk.Revit.UI.TaskDialogResult.CommandLink1
            Return td.Show()
        End Function
    End Class ' CmdPlaceFormworkClampFace
End Namespace
