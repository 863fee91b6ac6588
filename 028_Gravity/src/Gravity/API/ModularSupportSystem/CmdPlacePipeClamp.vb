' Places a single clamp on one picked pipe or round duct, at the pipe's median line point.
' CsClampUtils loads the settings, CsSelectionPipeOrDuctUtils handles the pick, and
' CsPlaceClampUtils chooses the symbol, orients the instance and sets its fixation. The whole
' placement runs in one transaction that is rolled back on any exception. No extended data is
' written and no support is involved.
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
Public Class CmdPlacePipeClamp
    Implements IExternalCommand
    Implements IExternalCommandAvailability


    ''' <summary>
    ''' Picks once, places one clamp, and returns Cancelled on ESC or when no symbol fits.
    ''' </summary>
    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim _uiApp As UIApplication = commandData.Application
        Dim _uiDoc As UIDocument = _uiApp.ActiveUIDocument
        Dim _app As Autodesk.Revit.ApplicationServices.Application = _uiApp.Application
        Dim _doc As Document = _uiDoc.Document
        Dim _sel As Selection = _uiDoc.Selection
        Dim _revitVersion As String = _app.VersionNumber

        Dim clampUtil As New CsClampUtils(_doc, BuiltInSettings.BSGeneral)
        If clampUtil.IsCanceled Then Return Autodesk.Revit.UI.Result.Cancelled
        ' A settings error fails the command before any prompt; a cancelled settings load returns
        ' Cancelled.
        If clampUtil.Status = ClampStatus.SettingsError Then Return Autodesk.Revit.UI.Result.Failed
        Dim clampSymbol As FamilySymbol = clampUtil.FilterSymbol
        Dim angleClamp As Double = clampUtil.AngleClamp
        Dim selType As SelectedConduitType = SelectedConduitType.Undefined

        Dim PipeDuct As New CsSelectionPipeOrDuctUtils(_uiDoc, "Sélectionnez un Tuyau ou une Gaine circulaire...")
        PipeDuct.SelectPipeOrDuct()
        If PipeDuct.IsCanceled Then Return Autodesk.Revit.UI.Result.Cancelled

        selType = PipeDuct.SelectionType
        ' The symbol is chosen from the diameter in mm and the conduit type; Nothing cancels
        ' before any transaction starts.
        clampSymbol = CsPlaceClampUtils.GetClampFamilySymbol(_doc, clampUtil, PipeDuct.DiameterInmm, selType)
        If clampSymbol Is Nothing then Return Autodesk.Revit.UI.Result.Cancelled

        Dim t As New Transaction(_doc)
        Try
            t.Start("Place Clamp")
            ' The Z value is relative to the pipe's level; for example a median Z of 9 ft on a
            ' level at 8 ft gives an offset of 1 ft.
            Dim pt As New XYZ(PipeDuct.MedianLinePoint.X, PipeDuct.MedianLinePoint.Y, PipeDuct.MedianLinePoint.Z - PipeDuct.LevelPipe.ProjectElevation)
            Debug.Print(pt.XyzToString(UnitDisplayType.DialogBox))
            ' A symbol must be active before an instance of it is created.
            clampSymbol.Activate()

            Dim mClampInst As FamilyInstance = _doc.Create.NewFamilyInstance(pt, clampSymbol, PipeDuct.LevelPipe, StructuralType.NonStructural)

            Dim locPts As LocationPoint = TryCast(mClampInst.Location, LocationPoint)
            Debug.Print(locPts.Point.XyzToString(UnitDisplayType.DialogBox))

            ' Manual regeneration requires Regenerate before the location reflects the placed
            ' instance.
            _doc.Regenerate()
            locPts = TryCast(mClampInst.Location, LocationPoint)
            Debug.Print(locPts.Point.XyzToString(UnitDisplayType.DialogBox))
            Dim parameter As Parameter = mClampInst.LookupParameter("d")
            If parameter IsNot Nothing Then
                parameter.[Set](PipeDuct.DiameterInFeet)
            End If

            ' Any gap between the regenerated location and the median point is closed by moving
            ' the clamp by the difference vector.
            If Not CsGeometrieUtils.IsEqual(locPts.Point, PipeDuct.MedianLinePoint) Then
                mClampInst.Location.Move(PipeDuct.MedianLinePoint - locPts.Point)
            End If

            CsPlaceClampUtils.ClampTransform(_doc, mClampInst, PipeDuct)
            Debug.Print((TryCast(mClampInst.Location, LocationPoint)).Point.XyzToString(UnitDisplayType.DialogBox))

            ' The fixation length is 1.5 times the diameter; a 0.5 ft pipe gives 0.75 ft.
            CsPlaceClampUtils.SetFixation(mClampInst, PipeDuct.DiameterInFeet * 1.5, String.Empty)
            t.Commit()
        Catch ex As Exception
            ' Any exception undoes the whole placement and appends its text to message.
            t.RollBack()
            message = message & ex.ToString()
            Return Autodesk.Revit.UI.Result.Failed
        End Try

        Return Autodesk.Revit.UI.Result.Succeeded
    End Function

    Public Function IsCommandAvailable(ByVal applicationData As _
        UIApplication, ByVal selectedCategories As CategorySet) As Boolean _
    Implements IExternalCommandAvailability.IsCommandAvailable
        ' Returns False when no document is open or the active document is a family document.
        If ((Not(applicationData.ActiveUIDocument) Is Nothing)) Then
            Return (Not(applicationData.ActiveUIDocument.Document.IsFamilyDocument))
        End If
        Return False
    End Function
End Class
End Namespace
