' Carries out the requests raised by the fitting-rotation dialog against the active Revit
' document. RdfExecute sends each request code to one of four steps: picking the elements to
' rotate, picking a reference connector, picking the rotation connector, or rotating. The
' RotateDynamiclyFittings object holds the shared state. The pick steps write element ids,
' connectors and flags to it, and the rotate step reads them, so the picks are expected to run
' before Rotate. The rotation runs in one transaction, which is rolled back and reported if any
' exception occurs.
Imports System
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common
Partial Public Module RotateFittingRequestHandler

    ''' <summary>
    ''' Signature for the step that ApplyRotation invokes inside its transaction. RdfExecute passes
    ''' RotateFittings for this.
    ''' </summary>
    Private Delegate Sub RotateElementsOperation(uidoc As UIDocument, RdfDlg As RotateDynamiclyFittings)

    ''' <summary>
    ''' Request values other than the four listed do nothing. For Rotate, the transaction name
    ''' includes AngleValue, for example "Rotation de 45°".
    ''' </summary>
    Public Sub RdfExecute(UiApp As UIApplication, Request As RequestId_RotateFittings, RdfDlg As RotateDynamiclyFittings)
        Select Case Request
            Case RequestId_RotateFittings.SelectElements
                SelectElements(UiApp, "Sélectionne des éléments pour la rotation", RdfDlg)

            Case RequestId_RotateFittings.SelectReference
                SelectReferenceConnector(UiApp, "Sélectionne un élément de référence", RdfDlg)

            Case RequestId_RotateFittings.SelectRotation
                SelectRotationConnector(UiApp, "Sélectionne un élément sur lequel effectuer la rotation", RdfDlg)

            Case RequestId_RotateFittings.Rotate
                ApplyRotation(UiApp, "Rotation de " & RdfDlg.AngleValue.ToString() & "°", RdfDlg, AddressOf RotateFittings)

        End Select
    End Sub

    ''' <summary>
    ''' When the dialog holds no element ids, it falls back on the document's current selection and
    ''' keeps only the ids that GetApplicableCategories returns. ElementCount is set from the
    ''' selection count before that call.
    ''' </summary>
    Private Sub ApplyRotation(UiApp As UIApplication, Text As String, RdfDlg As RotateDynamiclyFittings, Operation As RotateElementsOperation)
        Dim uidoc = UiApp.ActiveUIDocument
        If uidoc IsNot Nothing AndAlso uidoc.Selection IsNot Nothing Then

            If RdfDlg.ElementsIds.Count <= 0 Then
                Dim newSelection As ICollection(Of ElementId) = uidoc.Selection.GetElementIds
                If newSelection.Count > 0 Then
                    RdfDlg.ElementCount = newSelection.Count
                    RdfDlg.ElementsIds = GetApplicableCategories(uidoc, newSelection)
                End If
            End If

            ' When no id is available, no transaction is opened and nothing changes.
            If (RdfDlg.ElementsIds IsNot Nothing AndAlso RdfDlg.ElementsIds.Count > 0) Then
                Dim Rot = RdfDlg.ConnectorRot
                Using trans = New Transaction(uidoc.Document)
                    Try
                        ' If Start returns a status other than Started, the operation is neither
                        ' invoked nor committed, and the Using block disposes the transaction.
                        Dim tStatus = trans.Start(Text)
                        If tStatus = TransactionStatus.Started Then
                            If RdfDlg.ElementsIds.Count > 0 Then
                                Operation.Invoke(UiApp.ActiveUIDocument, RdfDlg)
                            End If
                            trans.Commit()
                        End If
                        Return
                    Catch ex As Exception
                        ' Any exception from the operation, including one passed up from
                        ' RotateFittings, undoes the partial rotation before its message is shown.
                        trans.RollBack()
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                    End Try
                End Using
            End If
        Else
            ' With no active document or selection, the dialog's element count is reset to zero.
            RdfDlg.ElementCount = 0
        End If
    End Sub

    ''' <summary>
    ''' Chooses an axis direction and an angle from the dialog state, then rotates every id in
    ''' RdfDlg.ElementsIds together about a line through the rotation connector's origin.
    ''' </summary>
    Private Sub RotateFittings(uidoc As UIDocument, RdfDlg As RotateDynamiclyFittings)
        Dim RotateCon As Connector = RdfDlg.ConnectorRot
        Dim ReferCon As Connector = RdfDlg.ConnectorRef

        ' Without a rotation connector, the request is marked as canceled and no element moves.
        If RotateCon Is Nothing Then
            RdfDlg.Canceled = True
            Return
        End If

        ' angleRad stays 0.0 for any combination of flags not handled below. A zero angle skips
        ' the rotation at the end.
        Dim angleRad = 0.0
        Dim degreeRot = 0.0
        Dim dblAngleDegre = RdfDlg.AngleValue
        Dim origin As XYZ = Nothing
        Dim xyzTarget As XYZ = Nothing
        Dim VecAtRef As XYZ = Nothing

        If RotateCon IsNot Nothing AndAlso RotateCon.IsValidObject Then
            origin = RotateCon.Origin
            ' By default, the axis direction is the rotation connector's own BasisZ.
            xyzTarget = RotateCon.CoordinateSystem.BasisZ
            Dim ReferCkCon As Boolean? = RdfDlg.CkConReference.IsChecked
            Dim RotateCkCon As Boolean? = RdfDlg.CkConRotate.IsChecked
            ' With both check boxes ticked and a reference connector present, the axis uses the
            ' reference connector's BasisZ instead. IsChecked is a nullable Boolean: an unset box
            ' makes the AndAlso give False or Nothing, and If treats both as false.
            If ReferCkCon AndAlso RotateCkCon AndAlso ReferCon IsNot Nothing Then
                VecAtRef = ReferCon.CoordinateSystem.BasisZ
                If Not (xyzTarget.IsAlmostEqualTo(VecAtRef)) Then
                    xyzTarget = VecAtRef
                End If
            End If
            Dim VecAtRot = RotateCon.CoordinateSystem.BasisY
            Dim VecAtRefY = XYZ.BasisZ

            ' A connected rotation connector uses absolute mode or one of the relative modes.
            ' Absolute mode with a reference connector measures the current angle between the two
            ' BasisY vectors. The relative modes rotate by AngleValue and store it in
            ' HoldAngleValue.
            If RdfDlg.IsConnected Then
                Select Case RdfDlg.AbsoluAngle
                    Case True
                        angleRad = (RdfDlg.AngleValue).ToRadian
                        ' Without ReferCon, the value is applied as a relative angle.
                        If ReferCon IsNot Nothing Then
                            VecAtRot = RotateCon.CoordinateSystem.BasisY
                            VecAtRefY = ReferCon.CoordinateSystem.BasisY
                            angleRad = VecAtRot.AngleTo(VecAtRefY)
                            ' AngleTo alone is unsigned. AdjustAngle signs it about the negated
                            ' reference BasisZ, so the current angle can be compared with the target.
                            degreeRot = CsGeometrieUtils.AdjustAngle(angleRad, VecAtRot, VecAtRefY, ReferCon.CoordinateSystem.BasisZ.Negate).ToDegrees(4)
                            ' Only the difference between the target and the current angle is
                            ' applied. With AngleValue 90 and degreeRot 30, the rotation is 60°,
                            ' or 1.0472 rad. When degreeRot already equals AngleValue, the result
                            ' is 0 and nothing rotates.
                            angleRad = (RdfDlg.AngleValue - degreeRot).ToRadian
                        End If
                    Case Else
                        Select Case RdfDlg.OnlyRelatifAngle
                            Case True
                                angleRad = (RdfDlg.AngleValue).ToRadian
                                RdfDlg.HoldAngleValue = RdfDlg.AngleValue
                            Case Else
                                ' Reached only after AbsoluAngle and OnlyRelatifAngle have both
                                ' fallen through to Case Else. The value is then applied as a
                                ' relative angle and also held.
                                Select Case RdfDlg.OnlyRelatifAngle = False And RdfDlg.AbsoluAngle = False
                                    Case True
                                        angleRad = (RdfDlg.AngleValue).ToRadian
                                        RdfDlg.HoldAngleValue = RdfDlg.AngleValue
                                End Select
                        End Select
                End Select
            Else
                ' An unconnected connector skips any reference measurement. AbsoluAngle or
                ' OnlyRelatifAngle rotates by AngleValue directly. Otherwise the angle is used
                ' only when ElementInSelection is False, and in any other case angleRad stays 0.
                Select Case RdfDlg.AbsoluAngle
                    Case True
                        angleRad = (RdfDlg.AngleValue).ToRadian
                    Case Else
                        Select Case RdfDlg.OnlyRelatifAngle
                            Case True
                                angleRad = (RdfDlg.AngleValue).ToRadian
                            Case Else
                                Select Case RdfDlg.ElementInSelection = False
                                    Case True
                                        angleRad = (RdfDlg.AngleValue).ToRadian
                                End Select
                        End Select
                End Select
            End If

        End If

        Try
            ' origin and xyzTarget are set in the same IsValidObject branch that is the only place
            ' angleRad can become non-zero. So whenever this test passes, both have values.
            If RdfDlg.ElementsIds.Count > 0 AndAlso angleRad <> 0.0 Then
                ' CreateBound needs two distinct points. Adding the direction vector to origin
                ' gives the second point, and the line's direction sets the positive sense of
                ' angleRad.
                Dim rotationAxis As Line = Line.CreateBound(origin, origin + xyzTarget)
                ElementTransformUtils.RotateElements(uidoc.Document, RdfDlg.ElementsIds, rotationAxis, angleRad)
            End If
        Catch ex As Exception
            ' The exception reaches ApplyRotation, whose Catch rolls back the transaction and
            ' shows the message.
            Throw ex
        End Try
    End Sub


    ' Get rotation connector from mouse selection
    Private Function GetRotationConnector(ByVal UiDoc As UIDocument, ByRef ElementForRotate As Element,
                                          ByRef eLocationPoint As LocationPoint,
                                          ElementsIds As List(Of ElementId)) As Connector
        ' Besides the connector, returns the picked element through ElementForRotate. For plumbing
        ' fixtures, it also returns the fixture's location through eLocationPoint, which is
        ' Nothing when the location is not a point. The pick is always element-based. Cancelling
        ' shows an error dialog and returns Nothing.
        Dim ConToRot As Connector = Nothing
        Dim Fis As FamilyInstance = Nothing
        Try
            ' select elemenets to rotate
            Dim PickFilter = New ElementsRotationInSelectionFilter(ElementsIds)
            Dim RefPick As Reference = UiDoc.Selection.PickObject(ObjectType.Element, PickFilter, "Sélectionnez un élément (Raccord, Tuyau ou Element sanitaire) en cliquant près d'un connecteur...")
            If RefPick IsNot Nothing Then
                Dim PickPoint As XYZ = RefPick.GlobalPoint
                Dim vstrPickPoint = CsGeometrieUtils.PointToString(PickPoint, UnitDisplayType.DisplayMillimeters)
                ElementForRotate = UiDoc.Document.GetElement(RefPick.ElementId)
                If ElementForRotate.Category IsNot Nothing Then
                    ' Category.Id.Value is compared with BuiltInCategory members. A category not
                    ' listed leaves the connector as Nothing, even though the pick succeeded.
                    Select Case ElementForRotate.Category.Id.Value
                        Case BuiltInCategory.OST_PipeAccessory, BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_DuctFitting,
                             BuiltInCategory.OST_MechanicalEquipment
                            Fis = CType(ElementForRotate, FamilyInstance)
                            ConToRot = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetFisConnectors(Fis), PickPoint)
                        Case BuiltInCategory.OST_PlumbingFixtures
                            Fis = CType(ElementForRotate, FamilyInstance)
                            eLocationPoint = TryCast(Fis.Location, LocationPoint)
                            ConToRot = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetFisConnectors(Fis), PickPoint)
                        Case BuiltInCategory.OST_PipeCurves
                            ConToRot = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetPipeConnectors(CType(ElementForRotate, Pipe)), PickPoint)
                        Case BuiltInCategory.OST_DuctCurves
                            ConToRot = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetDuctConnectors(CType(ElementForRotate, Duct)), PickPoint)
                    End Select
                End If
            Else
                ShowDialog(My.Resources.Com_MsgErrorTitle,
                                       "Selection raccord  : " & vbCrLf &
                                       "Aucun raccord sélectioné" & vbCrLf &
                                       "L'action sera annulée !.",
                                       TaskDialogIcon.TaskDialogIconInformation
                                       )
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            ShowDialog(My.Resources.Com_MsgErrorTitle,
                                   "Selection raccord : " & vbCrLf &
                                   ex.Message & vbCrLf &
                                   ex.Source,
                                   TaskDialogIcon.TaskDialogIconError
                                   )
        End Try
        Return ConToRot
    End Function

    'Get reference connector from mouse selection
    Private Function GetReferenceConnector(eElement As Element, ElementsIds As List(Of ElementId)) As Connector

        ' Works only for a family instance that is not in ElementsIds. It scans that instance's
        ' connectors for one whose GetConnectedAt result is owned by an element in ElementsIds and
        ' whose BasisZ is collinear with it. When that owner is a pipe, the pipe's other
        ' connection is used instead. Later matches overwrite earlier ones, so the last match
        ' wins. A Pipe or any other element returns Nothing.
        Dim ReferenceCon As Connector = Nothing

        If ElementsIds.Contains(eElement.Id) = False Then
            Select Case True
                Case TypeOf eElement Is FamilyInstance
                    Dim fi As FamilyInstance = CType(eElement, FamilyInstance)
                    Dim conMan As ConnectorManager = fi.MEPModel.ConnectorManager
                    If conMan IsNot Nothing Then
                        Dim connectorIt As ConnectorSetIterator = conMan.Connectors.ForwardIterator
                        Dim con As Connector = Nothing
                        Dim RefCon As Connector = Nothing
                        While (connectorIt.MoveNext())
                            con = TryCast(connectorIt.Current, Connector)
                            RefCon = CsConnectorUtils.GetConnectedAt(con)
                            If RefCon IsNot Nothing Then
                                If IsElementInSelection(RefCon.Owner, ElementsIds) Then
                                    If CsGeometrieUtils.IsCollinear(RefCon.CoordinateSystem.BasisZ, con.CoordinateSystem.BasisZ) Then
                                        If TypeOf RefCon.Owner Is Pipe Then
                                            ReferenceCon = GetNextPipeConnector(RefCon, fi)
                                        Else
                                            ReferenceCon = RefCon
                                        End If
                                    End If
                                End If
                            End If
                        End While
                    End If
                Case TypeOf eElement Is Pipe
            End Select
        End If
        Return ReferenceCon
    End Function

    Private Function GetNextPipeConnector(ConAt As Connector, Fis As FamilyInstance) As Connector
        Dim ReferenceCon As Connector = Nothing
        ' The caller checks that ConAt.Owner is a Pipe before calling, so the TryCast gives a
        ' pipe. The loop keeps the refPipeConnector of the last pipe connector whose
        ' IsConnectedToElement result is a family instance other than Fis.
        Dim connectorItPipe As ConnectorSetIterator = TryCast(ConAt.Owner, Pipe).ConnectorManager.Connectors.ForwardIterator
        While (connectorItPipe.MoveNext())
            Dim conPipe = TryCast(connectorItPipe.Current, Connector)
            Dim refPipeConnector As Connector = Nothing
            Dim vElement As Element = CsConnectorUtils.IsConnectedToElement(conPipe, refPipeConnector)
            Select Case True
                Case TypeOf vElement Is FamilyInstance
                    Dim refFis = TryCast(vElement, FamilyInstance)
                    ' TypeOf on Nothing is False, so a pipe connector with no connected element
                    ' falls through and is skipped.
                    If Fis.Id.Equals(refFis.Id) = False Then
                        ReferenceCon = refPipeConnector
                    End If
            End Select
        End While
        Return ReferenceCon
    End Function

    'Check if Fis or Pipe is currently in selection 
    Private Function IsElementInSelection(eElement As Element, ElementsIds As List(Of ElementId)) As Boolean
        ' Membership is a linear search of the list, comparing ElementId values.
        Return ElementsIds.Contains(eElement.Id)
    End Function

    ' Get nearConnector
    Private Function SelectNearConnector(UiApp As UIApplication, TypeSelection As TypeSelection, RdfDlg As RotateDynamiclyFittings) As Connector
        ' Rotation picks use a filter built on ElementsIds, and Reference picks use a different
        ' filter built on the same ids. Escape is caught and ignored, so a cancelled pick returns
        ' Nothing, the same as a pick on an element with no matching connector.
        Dim OnConnector As Connector = Nothing
        Dim uidoc = UiApp.ActiveUIDocument
        Dim eElement As Element
        Dim RefPick As Reference = Nothing
        Try
            ' select elemenets to rotate
            Select Case TypeSelection
                Case TypeSelection.Rotation
                    Dim PickFilter = New ElementsRotationInSelectionFilter(RdfDlg.ElementsIds)
                    RefPick = uidoc.Selection.PickObject(ObjectType.Element, PickFilter, "Sélectionnez un élément dans la sélection (Raccord, Tuyau ou Element sanitaire) en cliquant près d'un connecteur...")
                Case TypeSelection.Reference
                    Dim PickFilter = New ElementsRotationOutSelectionFilter(RdfDlg.ElementsIds)
                    RefPick = uidoc.Selection.PickObject(ObjectType.Element, PickFilter, "Sélectionnez un élément en dehors de la sélection (Raccord, Tuyau ou Element sanitaire) en cliquant près d'un connecteur...")
            End Select

            ' The prompts only allow element picks, and GetNearConnector then chooses a connector
            ' of the picked element using the click point.
            If RefPick IsNot Nothing Then
                Dim PickPoint As XYZ = RefPick.GlobalPoint
                Dim vstrPickPoint = CsGeometrieUtils.PointToString(PickPoint, UnitDisplayType.DisplayMillimeters)
                eElement = uidoc.Document.GetElement(RefPick.ElementId)
                If eElement.Category IsNot Nothing Then
                    Select Case eElement.Category.Id.Value
                        Case BuiltInCategory.OST_PipeAccessory, BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_DuctFitting,
                             BuiltInCategory.OST_MechanicalEquipment
                            OnConnector = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetFisConnectors(CType(eElement, FamilyInstance)), PickPoint)
                        Case BuiltInCategory.OST_PlumbingFixtures
                            Dim Fis As FamilyInstance = CType(eElement, FamilyInstance)
                            Dim FixtureLocation As LocationPoint = TryCast(Fis.Location, LocationPoint)
                            OnConnector = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetFisConnectors(Fis), PickPoint)
                        Case BuiltInCategory.OST_PipeCurves
                            OnConnector = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetPipeConnectors(CType(eElement, Pipe)), PickPoint)
                        Case BuiltInCategory.OST_DuctCurves
                            OnConnector = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetDuctConnectors(CType(eElement, Duct)), PickPoint)
                    End Select
                End If
            Else
                ShowDialog(My.Resources.Com_MsgErrorTitle,
                                       "Selection raccord  : " & vbCrLf &
                                       "Aucun raccord sélectioné" & vbCrLf &
                                       "L'action sera annulée !.",
                                       TaskDialogIcon.TaskDialogIconInformation
                                       )
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
        End Try
        Return OnConnector
    End Function

    Private Sub SelectReferenceConnector(UiApp As UIApplication, Text As String, RdfDlg As RotateDynamiclyFittings)
        ' A cancelled or unmatched pick stores Nothing, which clears any earlier reference
        ' connector.
        RdfDlg.ConnectorRef = SelectNearConnector(UiApp, TypeSelection.Reference, RdfDlg)
    End Sub

    Private Sub SelectRotationConnector(UiApp As UIApplication, Text As String, RdfDlg As RotateDynamiclyFittings)
        Dim OnConnector = SelectNearConnector(UiApp, TypeSelection.Rotation, RdfDlg)
        ' Unlike the reference step, a failed pick keeps the earlier rotation connector and flags.
        ' IsConnected and ElementInSelection are recorded at pick time and steer the angle choice
        ' in RotateFittings.
        If OnConnector IsNot Nothing Then
            RdfDlg.ConnectorRot = OnConnector
            RdfDlg.IsConnected = OnConnector.IsConnected
            RdfDlg.ElementInSelection = IsElementInSelection(OnConnector.Owner, RdfDlg.ElementsIds)
        End If
    End Sub

    ''' <summary>
    ''' The earlier ids are replaced only when PickObjects returns a result. Escape, or any other
    ''' exception, sets Canceled and leaves the earlier ids and count unchanged. Returns the new
    ''' count, or 0 when cancelled.
    ''' </summary>
    Private Function SelectElements(UiApp As UIApplication, Text As String, ByRef RdfDlg As RotateDynamiclyFittings) As Integer
        Dim uidoc = UiApp.ActiveUIDocument
        Dim newSelection As Integer = 0
        Try
            Dim picks As IList(Of Reference) = uidoc.Selection.PickObjects(ObjectType.Element, New ElementsRotationSelectionFilter(), "Sélectionnez des éléments pour la rotation")
            If (picks IsNot Nothing) Then
                ' Clear before Add makes each selection replace the old set rather than add to it.
                ' ElementCount then matches the new list.
                RdfDlg.ElementsIds.Clear()
                For Each pickREf As Reference In picks
                    RdfDlg.ElementsIds.Add(pickREf.ElementId)
                Next
                RdfDlg.ElementCount = RdfDlg.ElementsIds.Count
                newSelection = RdfDlg.ElementCount
            Else
                RdfDlg.Canceled = True
            End If
        Catch ex As Exception
            RdfDlg.Canceled = True
        End Try
        Return newSelection
    End Function


    Private Sub ShowDialog(title As String, message As String, MainIcon As TaskDialogIcon)
        ' TitleAutoPrefix = False shows the title exactly as given, without the add-in name
        ' prefix. Show blocks until the user closes the dialog.
        Dim td = New TaskDialog(title)
        With td
            .MainInstruction = message
            .TitleAutoPrefix = False
            .MainIcon = MainIcon
        End With
        td.Show()
    End Sub

End Module
