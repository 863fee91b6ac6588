' Places one clamp on a picked pipe or round duct, anchored to a wall or floor that
' CsPlaceClampUtils.CalculateLineAboveFloor finds within MaxProximity. That search needs a
' non-template 3D view, so one is created in its own transaction when none exists. The resulting
' line sets the clamp's angle, and its end point plus the found reference are stored as extended
' data through CsClampDataExtention. Clamp creation and data writing share one transaction, so a
' failed write or an exception leaves no clamp.
Imports System.Linq
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Structure
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection

Imports Gravity.API.Common
Imports Gravity.API.DataStorageSettings

Namespace Gravity.API.ModularSupportSystem
<TransactionAttribute(TransactionMode.Manual)>
<RegenerationAttribute(RegenerationOption.Manual)>
<JournalingAttribute(JournalingMode.NoCommandData)>
Public Class CmdPlacePipeClampAuto
    Implements IExternalCommand
    Implements IExternalCommandAvailability


    ''' <summary>
    ''' Passed as the search distance to CalculateLineAboveFloor.
    ''' </summary>
    Private MaxProximity As Double = 200

    ''' <summary>
    ''' Runs in order: ensure a 3D view, load settings, pick, find the anchor line, read the data
    ''' extension, then place the clamp in one transaction.
    ''' </summary>
    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim _uiApp As UIApplication = commandData.Application
        Dim _uiDoc As UIDocument = _uiApp.ActiveUIDocument
        Dim _app As Autodesk.Revit.ApplicationServices.Application = _uiApp.Application
        Dim _doc As Document = _uiDoc.Document
        Dim _sel As Selection = _uiDoc.Selection
        Dim space As String = String.Empty
        Dim _revitVersion As String = _app.VersionNumber

        Dim v As View3D
        ' The view is created and committed before the clamp transaction, so it stays in the model
        ' even if the command later cancels or fails.
        If Not CsViewUtils.View3DNoTemplateExist(_doc) Then
            Try
                Using tG As New Transaction(_doc, "Création d'une vue 3D")
                    tG.Start()
                    v = CsViewUtils.CreateView3D(_doc)
                    tG.Commit()
                End Using
            Catch ex As Exception
                message = message & ex.ToString()
                Return Result.Failed
            End Try
        Else
            ' Takes the first non-template 3D view in collector order.
            v = (From v3 As View3D In New FilteredElementCollector(_doc).OfClass(GetType(View3D)) Where Not v3.IsTemplate).First()
        End If

        Dim clampUtil As New CsClampUtils(_doc, BuiltInSettings.BSGeneral)
        If clampUtil.IsCanceled Then Return Autodesk.Revit.UI.Result.Cancelled
        If clampUtil.Status = ClampStatus.SettingsError Then Return Autodesk.Revit.UI.Result.Failed
        Dim clampSymbol As FamilySymbol = clampUtil.FilterSymbol
        Dim angleClamp As Double = clampUtil.AngleClamp
        Dim selType As SelectedConduitType = SelectedConduitType.Undefined

        Dim PipeDuct As New CsSelectionPipeOrDuctUtils(_uiDoc, "Sélectionnez un Tuyau ou une Gaine circulaire...")
        PipeDuct.SelectPipeOrDuct()
        If PipeDuct.IsCanceled Then Return Autodesk.Revit.UI.Result.Cancelled

        selType = PipeDuct.SelectionType
        clampSymbol = CsPlaceClampUtils.GetClampFamilySymbol(_doc, clampUtil, PipeDuct.DiameterInmm, selType)
        If clampSymbol Is Nothing Then Return Autodesk.Revit.UI.Result.Cancelled

        ' clampRef starts as Nothing and is checked after the call to see whether an anchor
        ' reference was found.
        Dim clampRef As Reference = Nothing
        'recherche de la plus belle hauteur possible avec une perpendiculaire au mur/sol 
        Dim lineAbove As Line = CsPlaceClampUtils.CalculateLineAboveFloor(_doc, PipeDuct, clampRef, MaxProximity, space, v)
        ' With no line, the text in space becomes the dialog content and the command cancels
        ' before any clamp is created.
        If lineAbove Is Nothing Then
            Dim td As TaskDialog = New TaskDialog("Place sur un Tuyau 1 collier, ancrage sur un mur ou un sol...") With {
                    .MainInstruction = "Impossible de placer un collier sur cette Face !.",
                    .MainContent = space,
                    .MainIcon = TaskDialogIcon.TaskDialogIconError
                }
            td.Show()
            Return Autodesk.Revit.UI.Result.Cancelled
        End If

        Dim stableRepresentation As String = String.Empty
        ' With no reference the stable representation stays empty, and the id list below stays
        ' empty too.
        If clampRef IsNot Nothing Then
            stableRepresentation = clampRef.ConvertToStableRepresentation(_doc)
        End If
        ' End point 1 of the line is the anchor point saved with the clamp's extended data.
        Dim point As XYZ = lineAbove.GetEndPoint(1)

        Dim clampDataExtention As New CsClampDataExtention(_doc, _revitVersion, PipeDuct) With {
            .PromptMessage = "Place sur un Tuyau 1 collier, ancrage sur un mur ou un sol...",
            .ExternalMessage = message
        }

        ' Read before the transaction; False fails the command with nothing created.
        If Not clampDataExtention.GetDataExtention(space) Then Return Autodesk.Revit.UI.Result.Failed

        Dim t As New Transaction(_doc)
        Try
            t.Start("Place Clamp")
            ' The Z value is made relative to the pipe's level, as NewFamilyInstance with a level
            ' expects.
            Dim pt As New XYZ(PipeDuct.MedianLinePoint.X, PipeDuct.MedianLinePoint.Y, PipeDuct.MedianLinePoint.Z - PipeDuct.LevelPipe.ProjectElevation)
            Debug.Print(pt.XyzToString(UnitDisplayType.DialogBox))
            clampSymbol.Activate()
            Dim mClampInst As FamilyInstance = _doc.Create.NewFamilyInstance(pt, clampSymbol, PipeDuct.LevelPipe, StructuralType.NonStructural)

            Dim locPts As LocationPoint = TryCast(mClampInst.Location, LocationPoint)
            Debug.Print(locPts.Point.XyzToString(UnitDisplayType.DialogBox))
            ' Regenerate is needed under manual regeneration before the location is read again.
            _doc.Regenerate()
            locPts = TryCast(mClampInst.Location, LocationPoint)
            Debug.Print(locPts.Point.XyzToString(UnitDisplayType.DialogBox))
            Dim parameter As Parameter = mClampInst.LookupParameter("d")
            If parameter IsNot Nothing Then
                parameter.[Set](PipeDuct.DiameterInFeet)
            End If

            ' Moves the clamp by the difference vector when it did not land on the median point.
            If Not CsGeometrieUtils.IsEqual(locPts.Point, PipeDuct.MedianLinePoint) Then
                mClampInst.Location.Move(PipeDuct.MedianLinePoint - locPts.Point)
            End If

            CsPlaceClampUtils.ClampTransform(_doc, mClampInst, PipeDuct)
            Debug.Print((TryCast(mClampInst.Location, LocationPoint)).Point.XyzToString(UnitDisplayType.DialogBox))
            ' The angle follows the found line instead of a support's geometry.
            CsPlaceClampUtils.SetAngleClamp(_doc, mClampInst, PipeDuct, lineAbove)

            If PipeDuct.PipeElement IsNot Nothing OrElse PipeDuct.DuctElement IsNot Nothing Then
                ' Gestion des données étendues
                Dim listIds As New List(Of ElementId)
                If clampRef IsNot Nothing Then
                    listIds.Add(clampRef.ElementId)
                End If
                clampDataExtention.SetDataExtention(stableRepresentation, mClampInst, point, listIds, space)
                ' The transaction is rolled back here, so a failed data write leaves no clamp.
                If Not clampDataExtention.WriteDatasSuccess Then
                    t.RollBack()
                    Return Autodesk.Revit.UI.Result.Failed
                End If
            End If

            t.Commit()
        Catch ex As Exception
            ' Any exception undoes the clamp and its data and appends the exception text to
            ' message.
            t.RollBack()
            message = message & ex.ToString()
            Return Autodesk.Revit.UI.Result.Failed
        End Try

        Return Autodesk.Revit.UI.Result.Succeeded
    End Function

    Public Function IsCommandAvailable(ByVal applicationData As _
        UIApplication, ByVal selectedCategories As CategorySet) As Boolean _
    Implements IExternalCommandAvailability.IsCommandAvailable
        ' The command is available only in an open project document, not in a family document.
        If ((Not(applicationData.ActiveUIDocument) Is Nothing)) Then
            Return (Not(applicationData.ActiveUIDocument.Document.IsFamilyDocument))
        End If
        Return False
    End Function
End Class
End Namespace
