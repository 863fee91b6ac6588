' Re-anchors an existing clamp to a new face. The user selects a clamp, the pipe it is linked to
' is found through the clamp's extensible storage, and a line from the pipe to a picked face gives
' the new orientation. In one transaction, the clamp is rotated about its own X axis to follow
' that line, and its fixation is adjusted when the line is long enough. The same transaction
' updates the clamp's stored face reference and face point. The clamp schema must be in memory and
' the clamp must carry a pipe id; otherwise the command stops before the transaction.
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB.Plumbing
Imports System.Linq

Imports Gravity.API.Common
Imports Gravity.API.DataExtention
Imports System.Runtime.InteropServices.ComTypes

Namespace Gravity.API.ModularSupportSystem
    <Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual), Journaling(JournalingMode.UsingCommandData)>
    Public Class CmdReplaceClampToFace
        Implements IExternalCommand
        Implements IExternalCommandAvailability

        ''' <summary>
        ''' Returns Cancelled on a cancelled pick, on a clamp with no stored pipe id, and when no
        ''' face line is found. Returns Failed on schema or storage errors and on exceptions inside
        ''' the transaction.
        ''' </summary>
        Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
            Dim ErrorMessage As String = String.Empty
            Dim SelectionPrompt As String = String.Empty

            Dim uiapp As UIApplication = commandData.Application
            Dim uidoc As UIDocument = uiapp.ActiveUIDocument
            Dim app As Application = uiapp.Application
            Dim doc As Document = uidoc.Document

            Dim VersionRevit As String = app.VersionNumber

            Dim ExtensibleStorageSchema As Schema = Nothing

            Dim CurrentPipe As Pipe = Nothing
            Dim FamilyInst As FamilyInstance = Nothing

            Dim Canceled As Boolean

            SelectionPrompt = "Sélectionnez un collier. ESC pour annuler."

            'Selection 1 collier
            FamilyInst = CsSelectionUtils.SelectClamp(uidoc, SelectionPrompt, Canceled)

            If Canceled Then
                Return Result.Cancelled
            Else

                'Recherche du schemas
                Dim diameter As Double
                ' When the clamp family lacks this parameter, diameter keeps its default of 0.
                Dim Param As Parameter = FamilyInst.LookupParameter("d")
                If Not Param Is Nothing Then
                    diameter = Param.AsDouble()
                End If
                CsConvertUnitUtils.ConvertValueFromInternalUnits(diameter, UnitDisplayType.Centimeter)

                Dim size As Double = diameter
                'Recherche du Schema dans le document 
                Dim schemas = Schema.ListSchemas
                ' Schema.Lookup returns Nothing when no schema with this GUID is in memory. It is
                ' the same GUID that CmdPlacePipeClampFace uses for clamp data.
                Dim guidClampAnchorSchema As New Guid("85779B6F-992E-4212-877A-E596EF5F3FD6")

                ' Count is used as a Boolean, so the lookup runs only when at least one schema is
                ' listed. With none, ExtensibleStorageSchema stays Nothing and the command fails
                ' just below.
                If schemas.Count Then
                    ExtensibleStorageSchema = Schema.Lookup(guidClampAnchorSchema)
                End If

                If ExtensibleStorageSchema Is Nothing Then
                    ErrorMessage = "Schéma non trouvé dans ce document..."
                    message = "Replace un collier sur une face..." & vbCrLf & ErrorMessage
                    Return Result.Failed
                End If

                ' This record is bound to the selected clamp instance, so GetDatasExtention reads
                ' that clamp's stored values, including the pipe id.
                Dim DataClamp As New CsDataClampsUtils(doc, VersionRevit, "2.0", "85779B6F-992E-4212-877A-E596EF5F3FD6", FamilyInst)
                With DataClamp
                    If Not .SchemaExist AndAlso .AsError Then
                        message = "Replace un collier sur une face..." & vbCrLf & DataClamp.ErrorMessage
                        Return Result.Failed
                    End If
                End With
                '--------------------------------------------------------
                'Initialisation des Données du collier
                'Récupération de(s) Id(s) et autres
                '--------------------------
                DataClamp.GetDatasExtention()

                'Récupération du Pipe
                If DataClamp.ElementId IsNot Nothing Then
                    ' The stored ElementId is resolved again in the current document. A clamp with
                    ' no stored id ends as Cancelled below.
                    CurrentPipe = CType(doc.GetElement(DataClamp.ElementId), Pipe)

                    If CurrentPipe IsNot Nothing Then
                        Dim diam As Double = CurrentPipe.Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM).AsDouble()
                        Dim pArray As Double() = CsPlaceClampUtils.GetAvailablePipeSegmentSizesFromDocument(doc)
                        ' The pipe's own record goes through the same schema check as the clamp's.
                        ' A failure ends the command before the face pick.
                        Dim DataPipe As New CsDataPipesUtils(doc, VersionRevit, "2.0", "3768B191-8490-4ED0-BB6E-175DC6E4E68E", CurrentPipe)
                        With DataPipe
                            If Not .SchemaExist AndAlso .AsError Then
                                message = "Replace un collier sur une face..." & vbCrLf & DataPipe.ErrorMessage
                                Return Result.Failed
                            End If
                        End With
                        DataPipe.GetDatasExtention()
                    End If
                Else
                    message = "Replace un collier sur une face..." & vbCrLf & "Ce collier n'est pas attaché à tuyau !..."
                    Return Result.Cancelled
                End If


                Dim HostFace As Reference = Nothing
                Dim OnSolid As XYZ = XYZ.Zero

                ' Unlike the CmdPlacePipeClampFace call, this one takes the existing pipe and
                ' clamp instance. HostFace is read afterwards as the picked face reference.
                Dim LineOverFloor As Line = CsPlaceClampUtils.CalculateLinePlanarFace(uidoc, CurrentPipe, FamilyInst, HostFace, OnSolid, ErrorMessage)
                If LineOverFloor Is Nothing Then
                    If String.IsNullOrEmpty(ErrorMessage) Then Return Result.Cancelled ' Sélection de la Face annulée
                    Dim Task As New TaskDialog("Replace un collier sur une face...")
                    Task.MainInstruction = "Impossible de placer un collier sur cette Face !."
                    Task.MainContent = ErrorMessage
                    Task.MainIcon = TaskDialogIcon.TaskDialogIconError
                    Task.Show()
                    Return Result.Cancelled
                End If
                Dim StrStablestableRepresentation As String = String.Empty
                If Not HostFace Is Nothing Then
                    StrStablestableRepresentation = HostFace.ConvertToStableRepresentation(doc)
                End If

                ' Using disposes the transaction on every exit, including the Return inside the
                ' Catch.
                Using Trans As New Transaction(commandData.Application.ActiveUIDocument.Document, "Replace un collier sur une face")
                    Trans.Start()

                    Try

                        ' Recup du Transform de familyInst pour avoir l'axe X
                        Dim FamTransform As Transform = FamilyInst.GetTransform()
                        ' vector1 is the clamp's negative Z axis. AngleTo returns an unsigned
                        ' angle from 0 to π; for example, (0, 0, -1) against a line direction of
                        ' (0, 1, 0) gives π/2.
                        Dim vector1 As XYZ = FamTransform.BasisZ.Negate()
                        Dim vector2 As XYZ = LineOverFloor.Direction
                        Dim angle As Double = vector1.AngleTo(vector2)

                        'Angle
                        Dim angleRad As Double = CsGeometrieUtils.AdjustAngle(angle, vector1, vector2, FamilyInst.GetTransform().BasisX)
                        Dim angleDeg As Double = CsConvertUnitUtils.ConvertRadianToDegrees(angleRad)
                        ' AdjustAngle was given BasisX, which is also the axis of this bound line:
                        ' it runs from the clamp origin one unit along the clamp's X axis.
                        Dim Rotationline As Line = Line.CreateBound(FamTransform.Origin, FamTransform.Origin + FamTransform.BasisX)

                        ' The origin lies on the rotation axis, so the clamp turns in place and
                        ' its point on the pipe does not move.
                        FamilyInst.Location.Rotate(Rotationline, angleRad)

                        'Adapter la position de la Fixation.
                        If LineOverFloor.Length > (size / 2 + CsConvertUnitUtils.ConvertCmToFeet(3)) Then
                            ' The fixation is changed only when the line is longer than half of
                            ' size plus 3 cm (about 0.098 ft). Shorter lines leave the fixation as
                            ' it was.
                            CsPlaceClampUtils.SetFixation(FamilyInst, LineOverFloor.Length, String.Empty)
                        End If

                        ' Without a face reference, the stored face string and face point keep
                        ' their old values.
                        If HostFace IsNot Nothing Then
                            DataClamp.StableRepresentation = StrStablestableRepresentation
                            DataClamp.PositionOfFace = HostFace.GlobalPoint
                        End If

                        DataClamp.Clamp = FamilyInst
                        ' The record is rewritten inside the same transaction, so if this throws,
                        ' the rotation and fixation are rolled back too.
                        DataClamp.UpdateDatasExtention()

                        Trans.Commit()

                    Catch ex As Exception
                        Trans.RollBack()
                        ' Errors here are shown in a dialog instead of being returned through
                        ' message.
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                        Return Result.Failed
                    End Try
                End Using
            End If
            Return Result.Succeeded
        End Function

        ''' <summary>
        ''' The command is available only when the active document is a project; with a family
        ''' document or no active document, it returns False.
        ''' </summary>
        Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
            If Not applicationData.ActiveUIDocument Is Nothing Then
                Return applicationData.ActiveUIDocument.Document.IsFamilyDocument = False
            End If

            Return False
        End Function

    End Class

End Namespace
