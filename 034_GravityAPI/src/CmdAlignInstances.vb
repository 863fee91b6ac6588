' Orients a first picked pipe fitting to match a second picked element, which is either another
' fitting, fixture or accessory, or a pipe. After both picks, the two elements must share a level,
' and a dialog then supplies per-axis rotation angles and flags for moving and connecting. In one
' transaction the target frame is built: the second instance's transform, or, for a pipe, the
' coordinate system of one of its connectors, rotated about the checked local axes. SetTransform
' applies that frame to the first fitting. For a pipe the fitting can then be moved onto the
' connector, and the pipe can be redrawn from the fitting's matching connector and connected.
' Cancelling at any step returns Cancelled, and an exception rolls everything back.
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection

Imports Gravity.API.Common

Imports System.Math

<Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual), Journaling(JournalingMode.NoCommandData)>
Public Class CmdAlignInstances
    Implements Autodesk.Revit.UI.IExternalCommand, Autodesk.Revit.UI.IExternalCommandAvailability

    Public Function Execute(ByVal CommandData As Autodesk.Revit.UI.ExternalCommandData,
                            ByRef Message As String,
                            ByVal Elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute

        Dim uiApp As UIApplication = CommandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim Application As Application = uiApp.Application
        Dim Document As Document = uiDoc.Document

        Dim el1 As Element
        Dim el2 As Element
        Dim fisl1 As FamilyInstance = Nothing
        Dim fisl2 As FamilyInstance = Nothing
        Dim pipel2 As Plumbing.Pipe = Nothing

        Dim p1l1 As XYZ = XYZ.Zero
        Dim p2l1 As XYZ = XYZ.Zero

        ' p1l2 and p2l2 stay at zero unless the second pick is a pipe, and they are read only on
        ' the pipe path, where p2l2 - p1l2 gives the pipe's direction.
        Dim p1l2 As XYZ = XYZ.Zero
        Dim p2l2 As XYZ = XYZ.Zero

        Dim pipel2Points As New List(Of XYZ)
        Dim pipel2PointsTessellate As New List(Of XYZ)

        Dim ConnL2 As Connector = Nothing

        Dim LevelIdL1 As ElementId = ElementId.InvalidElementId
        Dim LevelIdL2 As ElementId = ElementId.InvalidElementId

        ' -1 matches no case in either Select Case below. A second element of any other category
        ' therefore leaves fisl2, pipel2 and ConnL2 unset, LevelIdL2 invalid and transform1 at
        ' identity.
        Dim catL2 As BuiltInCategory = -1


        ' Demande à l'utilisateur de sélectionner l'élément
        Try
            Dim ref1 As Reference = uiDoc.Selection.PickObject(ObjectType.Element, New FittingSelectionFilter, "Sélectionnez le premier élément...")

            If ref1 IsNot Nothing Then

                Dim Pnt As XYZ = ref1.GlobalPoint
                Dim sPnt As String = PointToString(Pnt, UnitDisplayType.Metric)

                el1 = Document.GetElement(ref1.ElementId)
                fisl1 = TryCast(el1, FamilyInstance)
                LevelIdL1 = GetLevelId(fisl1)

            Else
                Return Autodesk.Revit.UI.Result.Cancelled
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Autodesk.Revit.UI.Result.Cancelled
        End Try


        Try
            Dim ref2 As Reference = uiDoc.Selection.PickObject(ObjectType.Element, New FittingAndPipeAndFixturesSelectionFilter, "Sélectionnez le second élément...")

            If ref2 IsNot Nothing Then

                ' GlobalPoint is the point the user clicked on the element. In the pipe case it is
                ' passed to GetNearConnector to choose which end connector becomes the alignment
                ' target.
                Dim Pnt As XYZ = ref2.GlobalPoint
                Dim sPnt As String = PointToString(Pnt, UnitDisplayType.Metric)

                el2 = Document.GetElement(ref2.ElementId)
                ' The cast works because the category ids of built-in categories are the negative
                ' BuiltInCategory enum values.
                catL2 = CType(el2.Category.Id.Value, BuiltInCategory)

                Select Case catL2

                    Case BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_PlumbingFixtures, BuiltInCategory.OST_PipeAccessory

                        fisl2 = TryCast(el2, FamilyInstance)

                        ' Picking the same fitting twice is rejected with a message and Cancelled,
                        ' because aligning an element onto itself has no target.
                        If fisl1.Id.Equals(fisl2.Id) Then
                            Message = My.Resources.Cls_ElementMustDifferent
                            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                            Return Autodesk.Revit.UI.Result.Cancelled
                        End If

                        LevelIdL2 = GetLevelId(fisl2)

                    Case BuiltInCategory.OST_PipeCurves

                        pipel2 = TryCast(el2, Plumbing.Pipe)
                        Dim curve2Pipe As Curve = pipel2.GetCurve
                        p1l2 = curve2Pipe.GetEndPoint(0)
                        p2l2 = curve2Pipe.GetEndPoint(1)
                        pipel2PointsTessellate = curve2Pipe.Tessellate.ToList
                        ConnL2 = GetNearConnector(pipel2.GetPipeConnectors, Pnt)

                        LevelIdL2 = pipel2.LevelId

                        ' When the pipe reports no level (id -1), the level stored in its
                        ' start-level parameter is used instead, so the level comparison below
                        ' sees a real level.
                        If LevelIdL2.Value = -1 Then
                            LevelIdL2 = pipel2.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId
                        End If

                End Select

            Else
                Return Autodesk.Revit.UI.Result.Cancelled
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Autodesk.Revit.UI.Result.Cancelled
        End Try

        ' Only the integer ids are compared. On a mismatch, Message is filled and Failed is
        ' returned, and Revit shows Message to the user. Two invalid ids (-1 and -1) compare equal
        ' and pass.
        If LevelIdL1.IntegerValue.Equals(LevelIdL2.IntegerValue) = False Then
            Message = "Alignement de 2 éléments, le premier sélectionné aligné sur le deuxième sélectionné..." & Chr(13) & Chr(10) &
                      "Attendu deux éléments sur le même niveau..."
            Return Autodesk.Revit.UI.Result.Failed
        End If


        Dim handle As IntPtr = uiApp.MainWindowHandle

        ' These defaults apply only if the dialog closes with something other than OK or Cancel:
        ' rotate 90 degrees about X and about Z, skip Y, and neither move nor connect.
        Dim theAngle_BasisX As Double = 90
        Dim theAngle_BasisY As Double = 0
        Dim theAngle_BasisZ As Double = 90

        Dim theCheck_BasisX As Boolean = True
        Dim theCheck_BasisY As Boolean = False
        Dim theCheck_BasisZ As Boolean = True
        Dim theAlignAndMove As Boolean = False
        Dim theConnect As Boolean = False

        Dim alignForm = New CFAlignInstance(Application.VersionNumber)

        ' The dialog is shown modally with the Revit main window as its owner, using the handle
        ' read above.
        alignForm.ShowDialog(New Gravity.WIN.Common.WindowHandle(handle))

        Select Case alignForm.DialogResult

            Case System.Windows.Forms.DialogResult.OK

                theAngle_BasisX = alignForm.Angle_BasisX
                theAngle_BasisY = alignForm.Angle_BasisY
                theAngle_BasisZ = alignForm.Angle_BasisZ

                theCheck_BasisX = alignForm.Check_BasisX
                theCheck_BasisY = alignForm.Check_BasisY
                theCheck_BasisZ = alignForm.Check_BasisZ
                theAlignAndMove = alignForm.AlignAndMove
                theConnect = alignForm.Connect

            Case System.Windows.Forms.DialogResult.Cancel
                Return Autodesk.Revit.UI.Result.Cancelled

        End Select
        alignForm = Nothing

        Using transaction As New Transaction(Document, "Aligne Instance")
            Try
                transaction.Start()

                Dim transform1 As Transform = Transform.Identity
                Dim transform2 As Transform = Transform.Identity

                Select Case catL2

                    Case BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_PlumbingFixtures, BuiltInCategory.OST_PipeAccessory

                        ' For a fitting, fixture or accessory target, the first instance takes the
                        ' second one's whole transform, both its orientation and its origin.
                        transform1 = fisl2.GetTransform

                    Case BuiltInCategory.OST_PipeCurves

                        ' For a pipe target, the start frame is the chosen connector's coordinate
                        ' system, whose origin is the connector point and whose BasisZ is the
                        ' connector's direction.
                        transform1 = ConnL2.CoordinateSystem

                        Dim rotateTransform As Transform = Transform.Identity
                        Dim centerOfRotation As New XYZ(0, 0, 0)

                        ' Each rotation is multiplied on the right, so it turns about the current
                        ' local axis, and the order is X, then Y, then Z, which matters because
                        ' rotations do not commute. With the defaults the result is frame ×
                        ' Rx(90°) × Rz(90°). Because each rotation is centred at (0,0,0), the
                        ' frame's origin stays on the connector.
                        If theCheck_BasisX Then
                            ' Get your angles (Radians)
                            rotateTransform = Transform.CreateRotationAtPoint(XYZ.BasisX, ConvertDegreeToRadian(theAngle_BasisX), centerOfRotation)
                            transform1 = transform1.Multiply(rotateTransform)
                        End If

                        If theCheck_BasisY Then
                            ' Get your angles (Radians)
                            rotateTransform = Transform.CreateRotationAtPoint(XYZ.BasisY, ConvertDegreeToRadian(theAngle_BasisY), centerOfRotation)
                            transform1 = transform1.Multiply(rotateTransform)
                        End If

                        If theCheck_BasisZ Then
                            ' Get your angles (Radians)
                            rotateTransform = Transform.CreateRotationAtPoint(XYZ.BasisZ, ConvertDegreeToRadian(theAngle_BasisZ), centerOfRotation)
                            transform1 = transform1.Multiply(rotateTransform)
                        End If

                End Select


                ' The orientation is applied before any move, so the move below only translates
                ' the instance and does not change its axes.
                SetTransform(Document, fisl1, transform1)

                ' Only the pipe path sets ConnL2, which is why moving, and with it connecting, is
                ' limited to a pipe target.
                If theAlignAndMove And catL2 = BuiltInCategory.OST_PipeCurves Then

                    Dim ptOrigin As XYZ = CType(fisl1.Location, LocationPoint).Point
                    Dim ptTarget As XYZ = ConnL2.Origin
                    ' The move vector is the connector origin minus the instance's location point.
                    ' For example, a location of (10,0,0) and a connector at (12,3,0) give a move
                    ' of (2,3,0).
                    Dim moveVector As XYZ = (ptTarget - ptOrigin)
                    ElementTransformUtils.MoveElement(Document, el1.Id, moveVector)
                    If theConnect Then
                        ' GetPrimaryConnector looks for a connector of the first instance whose
                        ' axis is parallel to the pipe direction p2l2 - p1l2. If none is found it
                        ' returns Nothing, and the connect step is skipped.
                        Dim Conn = GetPrimaryConnector(fisl1.GetFisConnectors, p2l2 - p1l2)
                        If Conn IsNot Nothing Then
                            Dim orthoPipeL2 As XYZ = GetCloserPoint(Conn.Origin, pipel2PointsTessellate)
                            ' The pipe's tessellated points were taken before anything changed, so
                            ' the point farthest from the fitting's connector is the pipe end that
                            ' stays put.
                            Dim furtherPipeL2 As XYZ = GetFurtherPoint(Conn.Origin, pipel2PointsTessellate)

                            Dim isCollinearResult As Boolean = IsCollinear(p2l2 - p1l2, Conn.Origin - p1l2)
                            Dim angleFamilyInstance As Double
                            ' angleFamilyInstance is passed in without a value and then used as
                            ' the rotation angle, so its value comes from this IsCollinear call.
                            ' The rotation about world Z happens only when that call returns True.
                            If IsCollinear(p2l2 - p1l2, Conn.Origin - p1l2, angleFamilyInstance) Then
                                Call RotateFamilyInstanceOnBasis(fisl1, angleFamilyInstance, XYZ.BasisZ)
                            End If


                            ' The pipe is redrawn as a line from the fitting's connector to its
                            ' far end, so its near end lies exactly on the connector before
                            ' Connect joins the two at that point.
                            CType(pipel2.Location, LocationCurve).Curve = Line.CreateBound(Conn.Origin, furtherPipeL2)
                            Connect(Conn.Origin, pipel2, fisl1)
                        End If
                    End If


                End If


                transaction.Commit()
                ' Returning inside the Using block still disposes the transaction after the
                ' commit.
                Return Autodesk.Revit.UI.Result.Succeeded

            Catch ex As System.Exception
                transaction.RollBack()
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                Return Autodesk.Revit.UI.Result.Failed
            End Try
        End Using

        Return Autodesk.Revit.UI.Result.Succeeded

    End Function

    ''' <summary>
    ''' The command is greyed out when no document is open or when the active document is a family
    ''' document.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If

    End Function


    ''' <summary>
    ''' Calcule la matrice de rotation permettant de passer de l'axe Z au vecteur donné (v)
    ''' </summary>
    Private Function GetTransformToZ(v As XYZ) As Transform
        ' The angle is measured from +Z to v. A zero angle needs no rotation. At an angle of π, v
        ' × Z is the zero vector, so BasisX is used as the axis instead. For v = (1,0,0), the
        ' angle is π/2 and the axis v × Z = (0,-1,0), and this rotation carries v onto +Z.
        Dim angle As Double = XYZ.BasisZ.AngleTo(v)
        If IsZero(angle) Then Return Transform.Identity

        Return Transform.CreateRotationAtPoint(If(IsEqual(angle, PI), XYZ.BasisX, v.CrossProduct(XYZ.BasisZ)), angle, XYZ.Zero)
    End Function


    ''' <summary>
    ''' Retourne le connector dont l'axe est parallèle à un vecteur donné
    ''' </summary>
    Private Function GetPrimaryConnector(Connectors As List(Of Connector), v As XYZ) As Connector
        Dim conn As Connector = Nothing
        If Connectors.Count > 0 Then
            ' Every connector is checked and a later parallel match overwrites an earlier one, so
            ' the last parallel connector in the list wins. An empty list, or one with no parallel
            ' connector, returns Nothing.
            For i As Integer = 0 To Connectors.Count - 1
                Dim c As Connector = Connectors(i)
                If IsParallel(c.CoordinateSystem.BasisZ, v) Then
                    conn = c
                End If
            Next
        End If
        Return conn
    End Function


End Class
