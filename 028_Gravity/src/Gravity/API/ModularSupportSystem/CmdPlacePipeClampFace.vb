' Places one clamp on a selected pipe or round duct and anchors it to a face the user picks. The
' command loads the clamp settings, then takes the pipe selection, then the face pick, and then
' runs a single transaction that creates, sizes, moves and orients the family instance. For pipes,
' the same transaction also writes link data in both directions: the clamp stores the pipe id, the
' face reference and positions, and the pipe stores its list of clamp ids. Any cancellation before
' the transaction returns Cancelled. An exception inside the transaction rolls all of its changes
' back.
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB.Plumbing

Imports Gravity.API.Common
Imports Gravity.API.DataExtention
Imports Gravity.API.DataStorageSettings

Namespace Gravity.API.ModularSupportSystem
    <Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual), Journaling(JournalingMode.UsingCommandData)>
    Public Class CmdPlacePipeClampFace
        Implements IExternalCommand
        Implements IExternalCommandAvailability
        Private MaxProximity As Double = 200.0

        ''' <summary>
        ''' Returns Cancelled for every cancelled pick and when no clamp type fits. Returns Failed
        ''' for settings errors, schema errors and exceptions. Returns Succeeded only after the
        ''' placement transaction commits.
        ''' </summary>
        Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
            Dim uiapp As UIApplication = commandData.Application
            Dim uidoc As UIDocument = uiapp.ActiveUIDocument
            Dim app As Application = uiapp.Application
            Dim doc As Document = uidoc.Document
            Dim sel As Selection.Selection = uidoc.Selection

            Dim StrErrorText As String = String.Empty
            ' Version Revit
            Dim VersionRevit As String = app.VersionNumber

            ' Loads the clamp and anchor settings. A cancel here or a settings error stops the
            ' command before any selection; any other status carries on.
            Dim ClampUtils As CsClampUtils = New CsClampUtils(doc, BuiltInSettings.ForClampAndAnchor)
            If ClampUtils.IsCanceled Then
                Return Result.Cancelled
            ElseIf ClampUtils.Status = ClampStatus.SettingsError Then
                Return Result.Failed
            End If
            ' The symbol from the settings is only a starting value: below, it is replaced by the
            ' type chosen for the selected diameter.
            Dim FamSymbol As FamilySymbol = ClampUtils.FilterSymbol
            Dim AngleClamp As Double = ClampUtils.AngleClamp
            '-------------- Selection du tuyau-----------------------------

            Dim SelectionType As SelectedConduitType = SelectedConduitType.Undefined

            Dim PipeSel As New CsSelectionPipeOrDuctUtils(uidoc, "Sélectionnez un Tuyau ou une Gaine circulaire...")
            PipeSel.SelectPipeOrDuct()

            If PipeSel.IsCanceled Then
                Return Result.Cancelled
            End If

            SelectionType = PipeSel.SelectionType
            ' The clamp type depends on the diameter in millimetres and on whether a pipe or a
            ' duct was picked. Nothing ends the command as Cancelled without any message.
            FamSymbol = CsPlaceClampUtils.GetClampFamilySymbol(doc, ClampUtils, PipeSel.DiameterInmm, SelectionType)

            If FamSymbol Is Nothing Then
                Return Result.Cancelled
            End If

            Dim HostFace As Face = Nothing
            Dim StablestableRepresentation As Reference = Nothing
            Dim OnSolid As XYZ = XYZ.Zero

            ' Fills HostFace, the face reference and OnSolid through ByRef arguments. On Nothing,
            ' StrErrorText holds the reason (empty when the face pick was cancelled) and nothing has
            ' been created yet.
            Dim LineFace As Line = CsPlaceClampUtils.CalculateLinePlanarFace(uidoc, PipeSel, HostFace, StablestableRepresentation, OnSolid, StrErrorText)

            If LineFace Is Nothing Then
                If String.IsNullOrEmpty(StrErrorText) Then Return Result.Cancelled ' Sélection de la Face annulée
                ' Only a real failure reaches this dialog, and the command still ends as Cancelled
                ' rather than Failed.
                Dim Task As New TaskDialog("Place sur un Tuyau 1 collier ancré sur une face...")
                Task.MainInstruction = "Impossible de placer un collier sur cette Face !."
                Task.MainContent = StrErrorText
                Task.MainIcon = TaskDialogIcon.TaskDialogIconError
                Task.Show()
                Return Result.Cancelled
            End If

            ' The face reference is kept as a string because extensible storage has no field type
            ' for Reference. ParseFromStableRepresentation can turn this text back into a
            ' reference later.
            Dim StrStablestableRepresentation As String = String.Empty
            If Not StablestableRepresentation Is Nothing Then
                StrStablestableRepresentation = StablestableRepresentation.ConvertToStableRepresentation(doc)
            End If

            Dim DataClamp As CsDataClampsUtils = Nothing
            Dim DataPipes As CsDataPipesUtils = Nothing
            ' Link data is prepared only for pipes, so a duct selection still gets a clamp but no
            ' stored link. Both objects are built before the transaction, so a schema error fails
            ' the command before anything is created.
            If Not PipeSel.PipeElement Is Nothing Then
                'Donnés dans l'anchor
                DataClamp = New CsDataClampsUtils(doc, VersionRevit, "2.0", "85779B6F-992E-4212-877A-E596EF5F3FD6")
                With DataClamp
                    ' The command fails only when the schema is missing and an error was also
                    ' flagged. A missing schema with no error goes on.
                    If Not .SchemaExist AndAlso .AsError Then
                        message = "Place sur un Tuyau 1 collier ancré sur une face..." & vbCrLf & DataClamp.ErrorMessage
                        Return Result.Failed
                    End If
                End With

                'Données pour le tuyau :
                DataPipes = New CsDataPipesUtils(doc, VersionRevit, "2.0", "3768B191-8490-4ED0-BB6E-175DC6E4E68E", PipeSel.PipeElement)
                With DataPipes
                    If Not .SchemaExist AndAlso .AsError Then
                        message = "Place sur un Tuyau 1 collier ancré sur une face..." & vbCrLf & DataPipes.ErrorMessage
                        Return Result.Failed
                    End If
                End With
            End If

            Dim Trans3 As New Transaction(doc)
            Try

                Trans3.Start("Place Clamp")

                ' Z is given relative to the host level. For example, a median point at Z 12.5 ft
                ' on a level at elevation 10 ft is requested at Z 2.5 ft.
                Dim point As New XYZ(PipeSel.MedianLinePoint.X, PipeSel.MedianLinePoint.Y, PipeSel.MedianLinePoint.Z - PipeSel.LevelPipe.ProjectElevation)
                Dim Vs As String = point.XyzToString(UnitDisplayType.Foot)


                ' Revit requires an inactive FamilySymbol to be activated before an instance of it
                ' can be created, and activation must happen inside an open transaction.
                FamSymbol.Activate()

                Dim FamInst As FamilyInstance = doc.Create.NewFamilyInstance(point, FamSymbol, PipeSel.LevelPipe, Autodesk.Revit.DB.Structure.StructuralType.NonStructural)
                Dim locPoint As LocationPoint = TryCast(FamInst.Location, LocationPoint)
                Vs = locPoint.Point.XyzToString(UnitDisplayType.Foot)

                ' With manual regeneration, the Location read right after creation may be stale.
                ' Regenerating first makes the comparison below use the real position.
                doc.Regenerate()

                locPoint = TryCast(FamInst.Location, LocationPoint)
                Vs = locPoint.Point.XyzToString(UnitDisplayType.Foot)
                Dim ParamD As Parameter = FamInst.LookupParameter("d")

                ' Families without this parameter keep their own value. The diameter is written in
                ' feet, which is Revit's internal length unit.
                If Not ParamD Is Nothing Then
                    ParamD.[Set](PipeSel.DiameterInFeet)
                End If

                ' Closes any gap left between the placed point and the median point. For example,
                ' an instance at (5, 2, 12.4) with a median point at (5, 2, 12.5) is moved by (0,
                ' 0, 0.1).
                If Not CsGeometrieUtils.IsEqual(locPoint.Point, PipeSel.MedianLinePoint) Then
                    FamInst.Location.Move(PipeSel.MedianLinePoint - locPoint.Point)
                End If

                ' Both orientation calls run only after the instance sits on the median point. The
                ' face line from CalculateLinePlanarFace drives the clamp angle.
                CsPlaceClampUtils.ClampTransform(doc, FamInst, PipeSel)

                Vs = (TryCast(FamInst.Location, LocationPoint)).Point.XyzToString(UnitDisplayType.Foot)
                CsPlaceClampUtils.SetAngleClamp(doc, FamInst, PipeSel, LineFace)

                If Not PipeSel.PipeElement Is Nothing Then

                    ' DataClamp and DataPipes are set here, because the same PipeElement test
                    ' created them before the transaction.
                    DataClamp.Clamp = FamInst
                    DataClamp.ElementId = PipeSel.PipeElement.Id
                    DataClamp.StableRepresentation = StrStablestableRepresentation
                    DataClamp.PositionOfElement = PipeSel.MedianLinePoint
                    DataClamp.PositionOfFace = StablestableRepresentation.GlobalPoint
                    ' This is the straight distance from the pipe start to the clamp. For example,
                    ' a start at (0, 0, 10) and a median point at (3, 4, 10) give 5 ft.
                    DataClamp.LenghtOfStartElement = PipeSel.Start.DistanceTo(PipeSel.MedianLinePoint)
                    DataClamp.SetDatasExtention()

                    'Ajout du collier dans le tuyau anchor
                    With DataPipes
                        ' The pipe keeps one list of clamp ids across runs. If a record exists, it
                        ' is read and extended; otherwise the pipe's record is created with this
                        ' clamp as its first entry.
                        If .AsData Then
                            .GetDatasExtention()
                            .ClampIds.Add(FamInst.Id)
                            .UpdateDatasExtention()
                        Else
                            .Pipe = PipeSel.PipeElement
                            .PipeId = PipeSel.PipeElement.Id
                            .ClampIds.Add(FamInst.Id)
                            .SetDatasExtention()
                        End If

                    End With
                End If

                ' Committing stores the clamp and both data records together. The Catch rolls all
                ' of them back and appends the exception text to message.
                Trans3.Commit()
            Catch ex As Exception
                Trans3.RollBack()
                message &= ex.ToString
                Return Result.Failed
            End Try

            Return Result.Succeeded
        End Function

        ''' <summary>
        ''' The command is available only when an open project document is active; with no active
        ''' document or with a family document, it returns False.
        ''' </summary>
        Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
            If Not applicationData.ActiveUIDocument Is Nothing Then
                Return applicationData.ActiveUIDocument.Document.IsFamilyDocument = False
            End If

            Return False
        End Function

    End Class

End Namespace
