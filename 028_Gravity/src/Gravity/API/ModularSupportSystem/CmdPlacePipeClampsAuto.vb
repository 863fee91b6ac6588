' Places clamps on pipes or round ducts one after another until the user presses Esc. Each clamp
' is anchored along a line that CalculateLineAboveFloor computes from the selection, not along a
' picked face. First, a 3D view that is not a template is found or created, because that call
' takes one. Each pass of the loop selects a conduit, chooses the clamp type for its diameter,
' computes the anchor line, and then creates, orients and links the instance in its own
' transaction. As a result, one pass's clamp is committed before the next selection starts. All
' passes share the settings and the 3D view.
Imports System.Collections.Generic
Imports System.Linq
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
    Public Class CmdPlacePipeClampsAuto
        Implements IExternalCommand
        Implements IExternalCommandAvailability

        ''' <summary>
        ''' Passed unchanged to CalculateLineAboveFloor on every pass.
        ''' </summary>
        Private MaxProximity As Double = 200.0

        ''' <summary>
        ''' Returns Cancelled when the first selection is cancelled or no clamp type fits. Returns
        ''' Succeeded when a later selection is cancelled. Returns Failed on errors in view
        ''' creation, settings, data reading or data writing.
        ''' </summary>
        Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute

            Dim uiapp As UIApplication = commandData.Application
            Dim uidoc As UIDocument = uiapp.ActiveUIDocument
            Dim app As Application = uiapp.Application
            Dim doc As Document = uidoc.Document
            Dim sel As Selection.Selection = uidoc.Selection

            'Verification de la présence d'une vue 3D non modèle pour l'utilisation du SnapTarget
            Dim StrErrorText As String = String.Empty
            ' Version Revit
            Dim VersionRevit As String = app.VersionNumber
            'La vue 3D trouvée aléatoirement
            Dim FoundView3d As View3D
            'La vue 3D trouvée provisoirement pour le ray tracing
            Dim tmpView3d As View3D

            'Vérifier si une vue 3d est présente
            If Not CsViewUtils.View3DNoTemplateExist(doc) Then
                'La vue 3D de travail 
                Try
                    ' The view is created and committed in its own transaction, before any
                    ' settings or clamp work starts.
                    Using trans As New Transaction(doc, "Création d'une vue 3D")
                        trans.Start()

                        'Créer la vue 3D de travail
                        FoundView3d = CsViewUtils.CreateView3D(doc)
                        trans.Commit()
                    End Using
                Catch ex As Exception
                    message &= ex.ToString
                    Return Result.Failed
                End Try
            Else
                'Trouver une vue 3D
                FoundView3d = New FilteredElementCollector(doc).
                                 OfClass(GetType(View3D)).
                                 Cast(Of View3D).
                                 First(Function(v3) (Not v3.IsTemplate))
            End If

            ' The settings are loaded once, before the loop, and every pass shares them.
            Dim ClampUtils As CsClampUtils = New CsClampUtils(doc, BuiltInSettings.ForClampAndAnchor)
            If ClampUtils.IsCanceled Then
                Return Result.Cancelled
            ElseIf ClampUtils.Status = ClampStatus.SettingsError Then
                Return Result.Failed
            End If

            Dim FamSymbol As FamilySymbol = ClampUtils.FilterSymbol
            Dim AngleClamp As Double = ClampUtils.AngleClamp

            '-------------- Selection du tuyau-----------------------------

            Dim SelectionType As SelectedConduitType = SelectedConduitType.Undefined

            Dim PipeSel As New CsSelectionPipeOrDuctUtils(uidoc, "Sélectionnez un Tuyau ou une Gaine circulaire")

            ' i counts committed clamps. It only decides which prompt is shown and what a cancel
            ' means.
            Dim i As Integer = 0
            ' In practice the loop ends through its Return statements, because a cancelled
            ' selection returns before this condition is tested again.
            Do While Not PipeSel.IsCanceled
                If i = 0 Then
                    'Première Selection
                    PipeSel.SelectPipeOrDuct()
                    If PipeSel.IsCanceled Then
                        Return Result.Cancelled
                    End If
                Else
                    'Nieme Selection
                    PipeSel.SelectionMessage = "Sélectionnez un Tuyau ou une Gaine circulaire, <ESC> pour terminer..."
                    PipeSel.SelectPipeOrDuct()
                    ' Esc after the first pass is the normal way to finish, so it reports
                    ' Succeeded.
                    If PipeSel.IsCanceled Then
                        Return Result.Succeeded
                    End If
                End If

                SelectionType = PipeSel.SelectionType
                ' The clamp type is chosen again for each conduit's diameter. A pass where none
                ' fits ends the whole command as Cancelled, not just that pass.
                FamSymbol = CsPlaceClampUtils.GetClampFamilySymbol(doc, ClampUtils, PipeSel.DiameterInmm, SelectionType)

                If FamSymbol Is Nothing Then
                    Return Result.Cancelled
                End If

                Dim StablestableRepresentation As Reference = Nothing

                Dim LineFace As Line = CsPlaceClampUtils.CalculateLineAboveFloor(doc, PipeSel, StablestableRepresentation, MaxProximity, StrErrorText, FoundView3d)

                ' A failed line search only skips this conduit: the dialog is shown and the loop
                ' asks again. Because i is not incremented, if the very first pick fails, the next
                ' prompt keeps the first message and Esc there returns Cancelled.
                If LineFace Is Nothing Then
                    Dim Task As New TaskDialog("Place sur un Tuyau des colliers, ancrages sur un mur ou un sol...")
                    Task.MainInstruction = "Impossible de placer un collier sur cette Face !."
                    Task.MainContent = StrErrorText
                    Task.MainIcon = TaskDialogIcon.TaskDialogIconError
                    Task.Show()
                    Continue Do
                End If

                Dim StrStablestableRepresentation As String = String.Empty
                If Not StablestableRepresentation Is Nothing Then
                    StrStablestableRepresentation = StablestableRepresentation.ConvertToStableRepresentation(doc)
                End If

                ' The second end point of the anchor line is handed to SetDataExtention as the
                ' start position.
                Dim PositionOfStartElement As XYZ = LineFace.GetEndPoint(1)

                ' Storage is prepared before the transaction opens. If GetDataExtention fails, the
                ' loop ends with Failed before this pass creates anything.
                Dim MyDataExtentionClamp As CsClampDataExtention = New CsClampDataExtention(doc, VersionRevit, PipeSel)

                MyDataExtentionClamp.PromptMessage = "Place sur un Tuyau des colliers, ancrages sur un mur ou un sol..."
                MyDataExtentionClamp.ExternalMessage = message
                If Not MyDataExtentionClamp.GetDataExtention(StrErrorText) Then
                    Return Result.Failed
                End If

                Dim Trans3 As New Transaction(doc)
                Try

                    Trans3.Start("Place Clamp")
                    ' Z is made relative to the pipe's level before creation. The Move below
                    ' closes any remaining difference to the median point.
                    Dim point As New XYZ(PipeSel.MedianLinePoint.X, PipeSel.MedianLinePoint.Y, PipeSel.MedianLinePoint.Z - PipeSel.LevelPipe.ProjectElevation)
                    Dim Vs As String = point.XyzToString(UnitDisplayType.Foot)


                    ' The symbol must be active before NewFamilyInstance, and activating it needs
                    ' the open transaction.
                    FamSymbol.Activate()

                    Dim FamInst As FamilyInstance = doc.Create.NewFamilyInstance(point, FamSymbol, PipeSel.LevelPipe, Autodesk.Revit.DB.Structure.StructuralType.NonStructural)
                    Dim locPoint As LocationPoint = TryCast(FamInst.Location, LocationPoint)
                    Vs = locPoint.Point.XyzToString(UnitDisplayType.Foot)

                    ' Regeneration refreshes Location, so the check against the median point uses
                    ' the real placed position.
                    doc.Regenerate()

                    locPoint = TryCast(FamInst.Location, LocationPoint)
                    Vs = locPoint.Point.XyzToString(UnitDisplayType.Foot)
                    Dim ParamD As Parameter = FamInst.LookupParameter("d")

                    If Not ParamD Is Nothing Then
                        ParamD.[Set](PipeSel.DiameterInFeet)
                    End If

                    ' For example, a placed point of (1, 1, 3.9) against a median point of (1, 1,
                    ' 4) moves the instance by (0, 0, 0.1).
                    If Not CsGeometrieUtils.IsEqual(locPoint.Point, PipeSel.MedianLinePoint) Then
                        FamInst.Location.Move(PipeSel.MedianLinePoint - locPoint.Point)
                    End If


                    CsPlaceClampUtils.ClampTransform(doc, FamInst, PipeSel)

                    Vs = (TryCast(FamInst.Location, LocationPoint)).Point.XyzToString(UnitDisplayType.Foot)

                    CsPlaceClampUtils.SetAngleClamp(doc, FamInst, PipeSel, LineFace)


                    ' Links are saved for ducts as well as pipes here. The wall or floor element
                    ' id is passed as a one-item list, empty when the search gave no reference.
                    If (PipeSel.PipeElement IsNot Nothing) OrElse (PipeSel.DuctElement IsNot Nothing) Then
                        Dim LstIdStableRepresentationAboveFloor As New List(Of ElementId)
                        If StablestableRepresentation IsNot Nothing Then LstIdStableRepresentationAboveFloor.Add(StablestableRepresentation.ElementId)
                        MyDataExtentionClamp.SetDataExtention(StrStablestableRepresentation, FamInst, PositionOfStartElement, LstIdStableRepresentationAboveFloor, StrErrorText)
                        ' A failed write also undoes this pass's clamp instance, so no clamp is
                        ' left without its link data. Clamps committed in earlier passes are not
                        ' part of this transaction.
                        If Not MyDataExtentionClamp.WriteDatasSuccess Then
                            Trans3.RollBack()
                            Trans3.Dispose()
                            Return Result.Failed
                        End If
                    End If

                    Trans3.Commit()
                Catch ex As Exception
                    ' The rollback covers only this pass. The exception text is appended to
                    ' message and the loop ends.
                    Trans3.RollBack()
                    message &= ex.ToString
                    Return Result.Failed
                End Try

                ' This is reached only after a commit, so i counts placed clamps.
                i += 1
            Loop
            Return Result.Succeeded
        End Function
        ''' <summary>
        ''' The command is available only when the active document is a project, not a family; with
        ''' no active document, it returns False.
        ''' </summary>
        Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
            If Not applicationData.ActiveUIDocument Is Nothing Then
                Return applicationData.ActiveUIDocument.Document.IsFamilyDocument = False
            End If

            Return False
        End Function

    End Class

End Namespace
