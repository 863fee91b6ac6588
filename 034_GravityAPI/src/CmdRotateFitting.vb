' Rotates a pipe, fitting or plumbing fixture about the axis of the connector nearest the click,
' or about a fixture's own Z axis. It first captures the current selection. It then asks for a
' pick and derives the rotation origin and axis from that pick. When the connector has a mate, it
' also derives the current signed angle. A WPF dialog shows that angle and returns a new angle or
' an absolute rotation. A single transaction then rotates the picked element, or every
' pre-selected element, about that line.
#Region "Imports"

Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.DB.Architecture
Imports Autodesk.Revit.Attributes

Imports Gravity.API.Common
#End Region

<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdRotateFitting
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim uiapp As UIApplication = CommandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim doc As Document = uidoc.Document
        Dim element As Element

        Dim oFamInst As FamilyInstance = Nothing
        Dim oConnectorNearest As Connector = Nothing
        Dim oIsConnectedAt As Connector = Nothing

        Dim ptVector, ptBasisX As XYZ
        Dim baseAngleRadiant, baseAngleDegree As Double
        Dim OffSet_AngleInRadians As Double = 0
        Dim OffSetAngleValueDegree As Double = 0
        Dim rotationAngle As Double = 0
        Dim axis As XYZ = Nothing
        Dim origin As XYZ = Nothing
        Dim IsPlumbingFixtures As Boolean
        Dim IsRelativeAngle As Boolean
        Dim IsConnected As Boolean
        Dim plumbingFixturesLocationPoint As LocationPoint = Nothing

        Dim elementSelection = uidoc.Selection
        ' The selection that exists before the pick. When it holds more than one id, all of those
        ' elements are rotated together at the end instead of only the picked one.
        Dim elementIdsCol = uidoc.Selection.GetElementIds
        If elementIdsCol.Count = 1 Then
            element = doc.GetElement(elementIdsCol(0))
            If element.Category IsNot Nothing Then
                Select Case element.Category.Id.Value
                    Case -2008044
                        Dim oPipe As Plumbing.Pipe
                        oPipe = element
                        Dim oConnectorManager As ConnectorManager = oPipe.ConnectorManager
                        If oConnectorManager IsNot Nothing Then
                            Dim nbrConnector = oConnectorManager.Connectors.Size
                        End If
                    Case -2008049, -2008055, -2001160
                        Dim oConnectorManager As ConnectorManager = (DirectCast(element, FamilyInstance)).MEPModel.ConnectorManager
                        If oConnectorManager IsNot Nothing Then
                            Dim nbrConnector = oConnectorManager.Connectors.Size
                        End If
                End Select

            End If
        End If

        Try
            ' The filter limits which elements can be picked. GlobalPoint is the clicked location,
            ' and it decides which connector counts as nearest.
            Dim selRef As Reference = uidoc.Selection.PickObject(ObjectType.Element, New FittingAndPipeAndFixturesSelectionFilter, "Sélectionnez un élément (Raccord, Tuyau ou Element sanitaire) en cliquant près d'un connecteur...")
            If selRef IsNot Nothing Then
                Dim PickedPoint As XYZ = selRef.GlobalPoint
                Dim PointStr As String = UnitsExtensionMethods.PointToString(PickedPoint)

                element = doc.GetElement(selRef.ElementId)

                If element.Category IsNot Nothing Then
                    Select Case element.Category.Id.Value
                        Case -2008055, -2008049
                            oFamInst = DirectCast(element, FamilyInstance)
                            ' For a family instance, the connector whose position is closest to
                            ' the click becomes the pivot.
                            oConnectorNearest = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetFisConnectors(oFamInst), PickedPoint)
                        Case -2001160
                            oFamInst = DirectCast(element, FamilyInstance)
                            ' For this category no connector is used. If the location is not a
                            ' point, TryCast gives Nothing. Then neither pivot is set: no rotation
                            ' runs after the dialog, and the command still returns Succeeded.
                            plumbingFixturesLocationPoint = TryCast(oFamInst.Location, LocationPoint)
                            IsPlumbingFixtures = True
                        Case -2008044
                            ' The category handled as a pipe takes its nearest connector from the
                            ' pipe's own connector set.
                            oConnectorNearest = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetPipeConnectors(DirectCast(element, Plumbing.Pipe)), PickedPoint)
                    End Select
                End If
                ' With nothing pre-selected, the picked id is added so the count becomes 1 and
                ' only the picked element is rotated.
                If elementIdsCol.Count = 0 Then elementIdsCol.Add(selRef.ElementId)
            Else
                Return Result.Cancelled
            End If

        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        Try
            If oConnectorNearest IsNot Nothing Then
                origin = oConnectorNearest.Origin
                ' The connector's position and Z direction form the pivot line, so the element
                ' spins about its own connection axis.
                axis = oConnectorNearest.CoordinateSystem.BasisZ

                ptVector = oConnectorNearest.CoordinateSystem.BasisX
                ptBasisX = XYZ.BasisX
                ' The angle is measured only when the connector has a mate. Otherwise
                ' baseAngleDegree stays 0 and the dialog is told the angle is absolute.
                If oConnectorNearest.IsConnected Then
                    oIsConnectedAt = CsConnectorUtils.GetIsConnectedAt(oConnectorNearest)

                    ptBasisX = oIsConnectedAt.CoordinateSystem.BasisX
                    ' AngleTo is unsigned (0 to pi). AdjustAngle adds a sign, using the mate's
                    ' negated Z as the reference normal.
                    baseAngleRadiant = ptVector.AngleTo(ptBasisX)
                    baseAngleRadiant = AdjustAngle(baseAngleRadiant, ptBasisX, ptVector, oIsConnectedAt.CoordinateSystem.BasisZ.Negate)
                    baseAngleDegree = CsConvertUnitUtils.ConvertRadianToDegrees(baseAngleRadiant)
                    IsRelativeAngle = oConnectorNearest.IsConnected
                    IsConnected = oConnectorNearest.IsConnected
                End If
            End If
            ' A fixture pivots on its insertion point about its own Z. Its angle is its X axis
            ' measured from world X. The dialog is always told the angle is relative.
            If plumbingFixturesLocationPoint IsNot Nothing Then
                origin = plumbingFixturesLocationPoint.Point
                axis = oFamInst.GetTransform.BasisZ
                Dim currentRotation As Double = plumbingFixturesLocationPoint.Rotation
                ptVector = oFamInst.GetTransform.BasisX
                ptBasisX = XYZ.BasisX
                baseAngleRadiant = ptVector.AngleTo(ptBasisX)
                baseAngleRadiant = AdjustAngle(baseAngleRadiant, ptBasisX, ptVector, axis)
                baseAngleDegree = CsConvertUnitUtils.ConvertRadianToDegrees(baseAngleRadiant)
                IsRelativeAngle = True
                IsConnected = True
            End If

            Dim win As New Gravity.WPF.RotateFitting
            Dim interopHelper As New Windows.Interop.WindowInteropHelper(win)

            ' Giving the WPF window Revit's main window as owner keeps the dialog tied to Revit
            ' while it is shown modally.
            interopHelper.Owner = uiapp.MainWindowHandle
            With win
                .AngleValue = baseAngleDegree
                .RelativeAngle = IsRelativeAngle
                .IsConnected = IsConnected
                .IsPlumbingFixtures = IsPlumbingFixtures
                .ElementCount = elementIdsCol.Count
                win.ShowDialog()
                If win.DialogResult = True Then
                    ' In relative mode the user enters a target angle. With base 30 and entry 45,
                    ' (30 - 45) * -1 = 15 degrees, so the rotation moves the part from 30 to 45.
                    ' In absolute mode the entry itself is the amount to turn.
                    If .RelativeAngle Then
                        rotationAngle = CsConvertUnitUtils.ConvertDegreeToRadian(baseAngleDegree - .AngleValue) * -1
                    Else
                        rotationAngle = CsConvertUnitUtils.ConvertDegreeToRadian(.AngleValue)
                    End If
                Else
                    Return Result.Cancelled
                End If
            End With

            Dim t As New Transaction(CommandData.Application.ActiveUIDocument.Document, "Rotation Element")

            ' Without a connector or a fixture point there is no axis, so the transaction is never
            ' started.
            If oConnectorNearest IsNot Nothing Or plumbingFixturesLocationPoint IsNot Nothing Then
                t.Start("Rotation Element")
                Try
                    ' Axis is a unit basis vector, so the line runs from the origin one unit along
                    ' it.
                    Dim line As Line = Line.CreateBound(origin, origin + axis)
                    If elementIdsCol.Count = 1 Then
                        ElementTransformUtils.RotateElement(doc, element.Id, line, rotationAngle)
                    End If
                    If elementIdsCol.Count > 1 Then
                        ' Several pre-selected elements all turn about the picked element's axis
                        ' by the same angle.
                        ElementTransformUtils.RotateElements(doc, elementIdsCol, line, rotationAngle)
                    End If

                    t.Commit()


                Catch ex As Exception
                    ' A failure inside the transaction undoes the rotation and shows the message.
                    ' Failures before this point return Failed through the outer catch.
                    t.RollBack()
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                    Return Result.Failed
                End Try
            End If

        Catch ex As Exception
            Message = ex.Message
            Return Result.Failed
        End Try

        Return Result.Succeeded
    End Function

    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not (applicationData.ActiveUIDocument.Document.IsFamilyDocument)
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Signs the unsigned angle by the turning direction. If Vector_1 × Vector_2 matches Basis, the
    ''' angle stays positive. With X and Y the cross product is Z, so Basis Z keeps the sign and
    ''' Basis -Z flips it. Parallel vectors give a zero cross product, which negates the angle; an
    ''' angle of 0 is unaffected.
    ''' </summary>
    Private Function AdjustAngle(Angle As Double, Vector_1 As XYZ, Vector_2 As XYZ, Basis As XYZ) As Double
        Dim theta = 1.0
        Dim winProduct As XYZ = Vector_1.CrossProduct(Vector_2).Normalize
        If Not winProduct.IsAlmostEqualTo(Basis) Then theta = -1.0
        Return Angle * theta
    End Function

    Private Function MiddleBoudingBox(Pt1 As XYZ, Pt2 As XYZ) As XYZ
        ' Midpoint of two points: (0,0,0) and (2,4,6) give (1,2,3).
        Return Pt1 + 0.5 * (Pt2 - Pt1)
    End Function

End Class
