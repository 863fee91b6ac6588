' Aligns a fitting or fixture with a duct by sliding the fitting sideways until its connector axis
' runs through the duct centerline. Execute asks for two picks: the duct, then the fitting near a
' connector that SelectNearConnector resolves. It rejects the pair if they are the same element or
' fail the DuctIsParallelToFitting test. It then projects the centerline origin onto the infinite
' connector axis and, in one transaction, moves the fitting and, outside 3D views, adds an
' alignment to a reference plane built by GetReference.
Option Compare Text

Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Electrical
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common


''' <summary>
'''     Aligner La Connection d’équipement à une gaine sur l’axe principal de la gaine.
'''     Reticle information:
'''     This command is part of the ribbon:
'''     * Tab: Gravity | Panel: Aérolique | Pulldown: Aligner | Split Button: Raccords sur une gaine
''' </summary>
<Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual), Journaling(JournalingMode.NoCommandData)> Public Class CmdAlignFittingToDuct

    Implements IExternalCommand
    Implements IExternalCommandAvailability

    ''' <summary>
    ''' Duct direction is the curve's start point minus its end point, compared with the connector's
    ''' local Z axis, the direction the connector points out of the fitting; the test itself is left
    ''' to CsGeometrieUtils.IsParallel.
    ''' </summary>
    Private Shared Function DuctIsParallelToFitting(eDuct As Duct, Conn As Connector) As Boolean    

        Dim Linductrace1 = eDuct.GetCurve()
        Dim Ducpoint1 = Linductrace1.GetEndPoint(0)
        Dim Ducpoint2 = Linductrace1.GetEndPoint(1)
        Dim ductDirection As XYZ = (Ducpoint1) - (Ducpoint2)
        Dim connectorDirection As XYZ = Conn.CoordinateSystem.BasisZ

        Return CsGeometrieUtils.IsParallel(ductDirection, connectorDirection)

    End Function

    ''' <summary>
    ''' Builds a reference plane that contains the connector axis: the bubble end is the connector
    ''' origin, the free end is one unit along BasisZ, and BasisX is the cut vector. Adding the
    ''' plane changes the document, so this must run inside an open transaction. Any exception
    ''' yields Nothing, and the caller then skips the alignment but keeps the move.
    ''' </summary>
    Private Shared Function GetReference(doc As Document, Con As Connector) As Reference

        Dim RefPlaneTrans As Transform = Con.CoordinateSystem
        Dim RefPlaneOrigin As XYZ = Con.Origin
        Dim pnt2 As XYZ = Con.Origin + RefPlaneTrans.BasisZ
        Dim pnt1 As XYZ = RefPlaneTrans.BasisX

        Dim reference As Reference
        Try
            Dim refPlane As ReferencePlane = doc.Create.NewReferencePlane(RefPlaneOrigin, pnt2, pnt1, doc.ActiveView)

            reference = refPlane.GetReference()

        Catch ex As Exception
            reference = Nothing
        End Try

        Return reference
    End Function

    ''' <summary>
    '''     The main Execute method (inherited from IExternalCommand) must be public
    ''' </summary>
    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim Revitapp As Application = uiApp.Application
        Dim doc As Document = uiDoc.Document
        Dim Handle As IntPtr = uiApp.MainWindowHandle

        Dim DuctElement As Element
        Dim Duc As Duct
        Dim systemTypeId As ElementId
        Dim systemId As ElementId
        Dim SystemName As String
        Dim SystemTypeName As String
        Dim NamedSystemId As ElementId
        Dim Conn As Connector = Nothing
        Dim eFamilyInstance As FamilyInstance = Nothing

        Dim SelNearConnector As New SelectNearConnector(uiDoc)
        Dim strPointType As String = String.Empty

        Try

            ' PickObject throws OperationCanceledException when the user presses Escape, which
            ' maps to Cancelled below; the category check after the pick still guards the cast to
            ' Duct.
            Dim GetDuctRef As Reference = uiDoc.Selection.PickObject(ObjectType.Element, New DuctSelectionFilter(), My.
                                                                     Resources.
                                                                     Cls_SelectTheDuct)

            If Not GetDuctRef Is Nothing Then

                Dim PickedPoint = GetDuctRef.GlobalPoint
                Dim DuctPoint As String = CsGeometrieUtils.PointToString(PickedPoint, UnitDisplayType.Millimeters)
                DuctElement = doc.GetElement(GetDuctRef.ElementId)
                If DuctElement.Category.Id.Value = BuiltInCategory.OST_DuctCurves Then
                    Duc = DirectCast(DuctElement, Duct)
                Else
                    Return Result.Cancelled
                End If
            Else
                Return Result.Cancelled
            End If

        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        If Not Duc.MEPSystem Is Nothing Then
            systemTypeId = Duc.MEPSystem.GetTypeId()
            systemId = Duc.MEPSystem.Id

            SystemName = DuctUtils.GetSystemDuct(uiDoc, systemId)
            SystemTypeName = DuctUtils.GetSystemDuct(uiDoc, systemTypeId)

            NamedSystemId = DuctUtils.GetNamedSystemDuct(uiDoc, Duc.MEPSystem.Name)
        End If

        Try
            Dim GetFittingRef As Reference = uiDoc.Selection.PickObject(ObjectType.Element, New _
                                                                           FittingAndFixturesSelectionFilter(), My.
                                                                           Resources.
                                                                           Cls_SelectFittingNearConnector)

            If Not GetFittingRef Is Nothing Then

                With SelNearConnector
                    ' A Nothing connector ends the command; otherwise the helper's FamilyInstance
                    ' becomes the element that is moved.
                    Conn = .SelNearConnector(GetFittingRef)
                    If (Conn Is Nothing) Then
                        Return Result.Cancelled
                    Else
                        Dim ele As Element = .Element
                        eFamilyInstance = .FamilyInstance
                        Dim Fittingpoint = eFamilyInstance.Location
                        Dim diamtre = .Diameter
                    End If
                End With
            Else
                Return Result.Cancelled
            End If

        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        ' Picking the duct as the fitting is refused, and the connector axis must be parallel to
        ' the duct so one sideways move can lay the whole axis on the centerline.
        If Not Duc Is Nothing AndAlso eFamilyInstance.Id.Equals(Duc.Id) Then
            message = My.Resources.Cls_ElementMustDifferent
            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, message)
            Return Result.Cancelled
        ElseIf Not DuctIsParallelToFitting(Duc, Conn) Then
            message = My.Resources.Cls_ElementMustPerpendicular
            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, message)
            Return Result.Cancelled
        End If


        Dim view As View = doc.ActiveView

        Dim DuctCenterline As Line = DuctUtils.GetDuctCenterline(Duc)

        If DuctCenterline Is Nothing Then
            Return Result.Cancelled
        End If

        Dim ConnAxe As Line = Line.CreateBound(Conn.Origin, (Conn.Origin + Conn.CoordinateSystem.BasisZ))

        If ConnAxe Is Nothing Then
            Return Result.Cancelled
        End If

        ' The unit-length axis segment is cloned and made unbound so the projection works on the
        ' infinite axis instead of being clamped to the segment ends.
        Dim ConnAxeUnbound As Curve = ConnAxe.Clone()

        ConnAxeUnbound.MakeUnbound()

        ' Projecting gives the foot of the perpendicular, so the translation is perpendicular to
        ' the axis and the fitting never slides along it. Example: axis along X through (0, 2, 0),
        ' centerline origin (5, 0, 0); projection (5, 2, 0), translation (0, -2, 0), and the moved
        ' axis passes through (5, 0, 0). With no projection nothing moves and Succeeded is still
        ' returned.
        Dim projectionResult As IntersectionResult = ConnAxeUnbound.Project(DuctCenterline.Origin)

        If Not projectionResult Is Nothing Then
            Dim projectedOrigin As XYZ = projectionResult.XYZPoint
            Dim curveOrigin As XYZ = DuctCenterline.Origin
            Dim translation As XYZ = curveOrigin - projectedOrigin

            Using TrN As New Transaction(doc)
                Try

                    TrN.Start(My.Resources.Cls_Trans_CmdAlignFittingToDuct_Title)

                    ElementTransformUtils.MoveElement(doc, eFamilyInstance.Id, translation)

                    ' The alignment is only added when the active view is not 3D; in a 3D view the
                    ' move alone is applied.
                    If view.ViewType <> ViewType.ThreeD Then
                        Dim refConnector As Reference = GetReference(doc, Conn)
                        If Not refConnector Is Nothing Then

                            doc.Create.NewAlignment(view, DuctCenterline.Reference, refConnector)

                        End If
                    End If

                    TrN.Commit()

                    If strPointType <> String.Empty Then
                        Dim taskD As New TaskDialog(My.Resources.Cls_Prompt_CmdAlignFittingToDuct) With {
                        .MainIcon = TaskDialogIcon.TaskDialogIconWarning,
                        .MainInstruction = strPointType
                                }
                        taskD.Show()
                    End If

                Catch ex As Exception
                    ' Any failure in the move, plane creation or alignment rolls back the whole
                    ' transaction, leaving the fitting in place, before Failed is returned.
                    TrN.RollBack()
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                    Return Result.Failed

                End Try
            End Using
        End If

        Return Result.Succeeded
    End Function

    ''' <summary>
    '''     The command is available only when a project document (not a family document) is active
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements _
        IExternalCommandAvailability.IsCommandAvailable

        ' Unavailable when no document is open or a family document is being edited.
        Return If(Not applicationData.ActiveUIDocument Is Nothing,
                  Not applicationData.ActiveUIDocument.Document.IsFamilyDocument,
                  False)

    End Function

End Class
