' Implements a Revit command that loads the clamp settings, then asks the user for a pipe and then
' a planar face. It checks the line from the pipe's median point to that point's projection on the
' face. CsClampUtils is checked first for cancellation or settings errors. CsSelectionPipeUtils
' then supplies the pipe geometry, which CalculateLinePlanarFace tests in turn for parallelism,
' angle and distance. A rejected line comes back as Nothing with the reason in the ByRef error
' string, which Execute shows in a task dialog. After a line passes, a transaction named "Place
' Clamp" is started and committed.
Option Strict Off

Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI

Imports Gravity.API.Common
Imports Gravity.API.DataStorageSettings
Imports Gravity.API.ModularSupportSystem

Namespace Gravity.API.ModularSupportSystem
<Autodesk.Revit.Attributes.Transaction(TransactionMode.Manual)> <Regeneration(RegenerationOption.Manual)> <Journaling(JournalingMode.UsingCommandData)> _
Public Class CmdClampToFace
    Implements IExternalCommand, IExternalCommandAvailability

#Region "Place Clamp on Face Plane"
    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
        Dim doc As Document = uiDoc.Document
        Dim sel As Autodesk.Revit.UI.Selection.Selection = uiDoc.Selection
        Dim nVersion As String = app.VersionNumber
        Dim sError As String = String.Empty

        ' Vérification et chargement des familles de collliers
        Dim csClampUtils As New CsClampUtils(doc, BuiltInSettings.SupportsSettings)
        ' Cancelling inside the clamp setup ends the command as Cancelled, while a settings error
        ' is reported to Revit as Failed.
        If csClampUtils.IsCanceled Then Return Result.Cancelled
        If csClampUtils.Status = ClampStatus.SettingsError Then Return Result.Failed
        ' Type de Collier sélectionné
        Dim FamSymbol As FamilySymbol = csClampUtils.FilterSymbol ' bien le type de famille que vous voulez utiliser
        Dim angleClamp As Double = csClampUtils.AngleClamp

        ' Sélectionner un tuyau
        Dim oPipeToSearch As New CsSelectionPipeUtils(uiDoc, My.Resources.Cls_SelectThePipe) ' "Sélectionnez un Tuyau ..."
        oPipeToSearch.SelectPipe() ' Sélectionner un tuyau
        If oPipeToSearch.IsCanceled Then Return Result.Cancelled ' Tuyau/gaine non selectionné

        ' Calculer la ligne entre le tuyau et la face support
        Dim oPlanarDuctFace As Line = CalculateLinePlanarFace(uiDoc, oPipeToSearch, sError)
        ' A Nothing line has two causes: the face pick was cancelled, which leaves the error text
        ' empty, or a check failed, which sets it. Only a failed check shows the dialog.
        If oPlanarDuctFace Is Nothing Then
            If String.IsNullOrEmpty(sError) Then Return Result.Cancelled ' Sélection de la Face annulée
            Dim oMessageBoxSup As New TaskDialog("Calcule une Face")
            oMessageBoxSup.MainInstruction = "Impossible de placer un collier sur cette Face !."
            oMessageBoxSup.MainContent = sError
            oMessageBoxSup.MainIcon = TaskDialogIcon.TaskDialogIconError
            oMessageBoxSup.Show()
            Return Result.Cancelled
        End If
        ' Démarre Transaction
        Dim tx As Transaction = New Transaction(doc)
        ' If Start throws, any started transaction is rolled back and the exception text is added
        ' to Revit's message before returning Failed. After that rollback the Finally block finds
        ' nothing started, so it commits only on the normal path.
        Try
            tx.Start("Place Clamp")
        Catch ex As Exception
            If tx.GetStatus() = TransactionStatus.Started Then tx.RollBack()
            message += ex.ToString()
            Return Result.Failed
        Finally
            ' Close Transaction
            If tx.GetStatus() = TransactionStatus.Started Then tx.Commit()
        End Try

        Return Result.Succeeded

    End Function

    ''' <summary>
    ''' Lets the user pick a face and returns the bound line from the pipe's median point to its
    ''' projection on that face, or Nothing. Each check runs only while the line is still set, so
    ''' ErrorMessage holds the first failure. A cancelled pick returns Nothing and leaves
    ''' ErrorMessage untouched.
    ''' </summary>
    Private Function CalculateLinePlanarFace(uidoc As UIDocument, SelectedPipe As CsSelectionPipeUtils, ByRef ErrorMessage As String) As Line
        Dim oResultLine As Line = Nothing
        Dim oPipe As Pipe = SelectedPipe.Pipe
        Dim bIsCanceled As Boolean = False
        Dim oSelectRef As Reference = Nothing
        Dim oFaceOn As Face = CsSelectionGeometrieUtils.SelectFace(uidoc, oSelectRef, String.Empty, bIsCanceled)
        If Not bIsCanceled Then
            ' Récupérer l'objet Face (Géométrie)
            Dim oPlanarFace As PlanarFace = CType(oFaceOn, PlanarFace)

            Dim dAngleMin As Double = 45 ' En degrés
            ' Minimum clearance in millimetres is half the pipe diameter plus 30. For example, a
            ' 100 mm pipe gives 50 + 30 = 80 mm.
            Dim dDistanceMax As Double = ((SelectedPipe.PipeDiameterInmm / 2) + 30)

            ' When Project returns Nothing, the code falls through to the no-intersection message.
            Dim PlaneIntersectPROJ As IntersectionResult = oFaceOn.Project(SelectedPipe.MedianLinePoint)
            If PlaneIntersectPROJ IsNot Nothing Then
                ' Récupérer le point le plus proche du Connector 
                Dim NearestPoint As XYZ = PlaneIntersectPROJ.XYZPoint
                Dim sNearestPoint As String = PointToString(NearestPoint, UnitDisplayType.Millimeters)
                ' Vérifier si le point est à l'intérieur des limits de la Face
                Dim bIsInsideFace As Boolean = oFaceOn.IsInside(New UV(SelectedPipe.PickedPoint.X, SelectedPipe.PickedPoint.Y), PlaneIntersectPROJ)

                oResultLine = Line.CreateBound(SelectedPipe.MedianLinePoint, NearestPoint)
                Dim ofaceVector As XYZ = SelectedPipe.End - SelectedPipe.Start
                Dim oMidLineXYZ As XYZ = oResultLine.GetEndPoint(1) - oResultLine.GetEndPoint(0)
                Dim bIsOrientCollinear As Boolean = CsGeometrieUtils.IsCollinear(ofaceVector, oMidLineXYZ)
                Dim bIsOrientParallel As Boolean = CsGeometrieUtils.IsParallel(ofaceVector, oMidLineXYZ)
                Dim bIsOrientPerpendicular As Boolean = CsGeometrieUtils.IsPerpendicular(ofaceVector, oMidLineXYZ)
                ' Angle between the pipe axis and the median line, in degrees and rounded to four
                ' decimals, for comparison with 90 below.
                Dim dAngle As Double = Math.Round(CsConvertUnitUtils.ConvertRadianToDegrees(ofaceVector.AngleTo(oMidLineXYZ)), 4)
                ' The line length is in Revit internal feet and is converted here, so it can be
                ' compared with the millimetre clearance.
                Dim dDistance As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(oResultLine.Length, UnitDisplayType.Millimeters)
                ' Vérifier si la ligne est corecte par exemple que le tuyau et la Face ne sont pas parallèle...
                If oResultLine IsNot Nothing Then
                    If bIsOrientParallel Then
                        ErrorMessage = "Le tuyau et la Face ne doivent pas être Parallèles !."
                        oResultLine = Nothing
                    End If
                End If

                ' Vérifier l'angle entre le tuyau et la Face...
                If oResultLine IsNot Nothing Then
                    If Not bIsOrientPerpendicular Then
                        ' A non-perpendicular line fails when its angle is more than the minimum
                        ' away from 90 degrees. For example, 30 degrees gives 60 > 45 and fails,
                        ' 150 gives |−60| = 60 and fails, and 60 gives 30 and passes.
                        If (90 - dAngle) > dAngleMin Or Math.Abs(90 - dAngle) > dAngleMin Then
                            ErrorMessage = "l'angle entre le tuyau et la Face doit pas être supérieur à " & dAngleMin.ToString & "° !."
                            oResultLine = Nothing
                        End If
                    End If
                End If

                ' Vérifier la distance entre le tuyau et la Face...
                If oResultLine IsNot Nothing Then
                    ' A pipe closer to the face than the clearance is rejected. For example, 70 mm
                    ' against an 80 mm limit fails.
                    If dDistance < dDistanceMax Then
                        ErrorMessage = "La distance entre le tuyau et la Face doit pas être inférieur à " & dDistanceMax.ToString & "mm !."
                        oResultLine = Nothing
                    End If
                End If
            Else
                ErrorMessage = "Aucune intersection entre le tuyau et la Face !."
            End If
        End If
        Return oResultLine
    End Function

    ' Get center-line reference from a pipe's location curve
    Private Function GetCenterline(ePipe As Pipe) As Reference
        ' ComputeReferences must be on for the returned Line to carry a Reference. Non-visible
        ' objects are included so the centre line can be found even when it is hidden.
        Dim geomOptions As New Options()
        geomOptions.ComputeReferences = True
        geomOptions.IncludeNonVisibleObjects = True

        ' Either the active view or, when there is none, a fine detail level drives the geometry
        ' extraction; only one of the two is set.
        If Not (ePipe.Document.ActiveView Is Nothing) Then
            geomOptions.View = ePipe.Document.ActiveView
        Else
            geomOptions.DetailLevel = ViewDetailLevel.Fine
        End If

        Dim eFamGeomElem As GeometryElement = ePipe.Geometry(geomOptions)

        ' Returns the reference of the first Line met in the geometry; solids and other objects
        ' are skipped, and Nothing is returned if no Line exists.
        For Each geoObject As GeometryObject In eFamGeomElem
            Dim eLine As Line = TryCast(geoObject, Line)

            If Not (eLine Is Nothing) Then
                Return eLine.Reference
            End If
        Next

        Return Nothing
    End Function

#End Region
#Region "Availibility of button command..."
    ''' <summary>
    ''' Returns False when no document is open or the active one is a family document, so the button
    ''' is disabled there.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As Autodesk.Revit.UI.UIApplication, selectedCategories As Autodesk.Revit.DB.CategorySet) As Boolean Implements Autodesk.Revit.UI.IExternalCommandAvailability.IsCommandAvailable
        If (Not applicationData.ActiveUIDocument Is Nothing) Then
            Return (Not applicationData.ActiveUIDocument.Document.IsFamilyDocument)
        Else
            Return False
        End If ' We call this command from document always except of Family.
    End Function
#End Region

End Class
End Namespace
