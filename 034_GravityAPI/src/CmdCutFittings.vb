' Changes the spacing between two connected pipe fittings by rewriting a K length parameter on
' each one and moving the first fitting back onto the second. The user picks both fittings, and
' CsCutFittings supplies their can-be-cut flags, the allowed inter-axis range and, after
' CalculCut, the new K values. The two connectors facing each other must be collinear and share an
' origin before the CutFittings dialog asks for the new inter-axis. The edits run as four
' transactions inside one TransactionGroup, which is rolled back as a whole on error and
' assimilated into a single undo step on success.
Imports System.Windows.Interop

Imports Autodesk.Revit
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Plumbing

Imports Gravity.API.Common
Imports Gravity.WPF

Imports Gravity.API.Common.CsConnectorUtils
Imports Gravity.API.Parameter.Tools
Imports Gravity.API.Parameter.Tools.ParameterUtils
Imports Gravity.API.Common.CsGeometrieUtils

<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdCutFittings
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Private Const BipDiameter As BuiltInParameter = BuiltInParameter.RBS_PIPE_DIAMETER_PARAM

    ' Tol
    Private Const _eps As Double = 0.000001

    ''' <summary>
    ''' The outer Try turns any unexpected exception into Failed, with its text returned through
    ''' Message; user cancellations and failed checks return Cancelled before the model is changed.
    ''' </summary>
    Public Function Execute(CommandData As ExternalCommandData, ByRef Message As String, Elements As ElementSet) As Result Implements IExternalCommand.Execute
        ' ExternalCommand members
        ' Get application and document object
        Dim uiApp = CommandData.Application
        Dim uiDoc = uiApp.ActiveUIDocument
        Dim app = uiApp.Application
        Dim doc = uiDoc.Document

        ' Variables
        Dim Elem1, Elem2 As Element
        Elem1 = Nothing
        Elem2 = Nothing

        Dim Fitting1, Fitting2 As FamilyInstance
        Fitting1 = Nothing
        Fitting2 = Nothing

        Dim MainConnector, LinkedConnector As Connector
        MainConnector = Nothing
        LinkedConnector = Nothing

        Dim objectSelect As New SelectNearConnector(uiDoc)

        Dim dlg As New TaskDialog("Coupe de raccords")
        Try
            Dim locationPoint1, locationPoint2 As LocationPoint

            Try
                ' The filter limits the pick to fittings and fixtures. The Element is then
                ' assigned to a FamilyInstance by implicit conversion, so an element of another
                ' type throws there and ends in the outer Catch as Failed.
                Dim refPickedObj1 As Reference = uiDoc.Selection.PickObject(Autodesk.Revit.UI.Selection.ObjectType.Element, New FittingAndFixturesSelectionFilter, "Sélectionnez le premier raccord de canalisation...")
                If refPickedObj1 IsNot Nothing Then
                    Elem1 = doc.GetElement(refPickedObj1.ElementId)
                    Fitting1 = Elem1
                    ' Location Point fitting 1 
                    locationPoint1 = TryCast(Fitting1.Location, LocationPoint)
                    ' Check the element is compatible with the command.
                    IsCompatible(Elem1)

                Else
                    Return Result.Cancelled
                End If
            Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
                Return Result.Cancelled

            End Try

            Try
                ' Same pick as for the first fitting; picking the same fitting twice is rejected
                ' only later, after both picks, by comparing element ids.
                Dim refPickedObj2 As Reference = uiDoc.Selection.PickObject(Autodesk.Revit.UI.Selection.ObjectType.Element, New FittingAndFixturesSelectionFilter, "Sélectionnez le deuxième raccord...")
                If refPickedObj2 IsNot Nothing Then
                    Elem2 = doc.GetElement(refPickedObj2.ElementId)
                    Fitting2 = Elem2
                    ' Location Point fitting 2 
                    locationPoint2 = TryCast(Fitting2.Location, LocationPoint)
                    ' Check the element is compatible with the command.
                    IsCompatible(Elem2)

                Else
                    Return Result.Cancelled
                End If
            Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
                Return Result.Cancelled
            End Try

            ' Built from both picked fittings before any check, it is the single source for the
            ' can-be-cut flags, the inter-axis range, the parameter indices and the new K values
            ' used below.
            Dim cutFittings As New CsCutFittings(doc, Elem1, Fitting1, Elem2, Fitting2)
            Dim curInterAxis As Double = GetDistanceFittings(Fitting1, Fitting2)
            Dim newInterAxis As Double

            ' The same fitting picked twice cannot be cut against itself, so the command stops
            ' with a message before any connector lookup.
            If Fitting1 IsNot Nothing AndAlso Fitting1.Id.Equals(Fitting2.Id) Then
                Message = My.Resources.Cls_ElementMustDifferent
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                Return Result.Cancelled
            End If

            ' Cancels only when both flags are 0 or both are -1; mixed values such as X1 = 0 and
            ' X2 = -1 fail both tests and the command continues. VB And/Or evaluate every operand
            ' here, which is harmless because all operands are plain comparisons.
            If (cutFittings.X1_CanbeCut = 0 And cutFittings.X2_CanbeCut = 0) Or (cutFittings.X1_CanbeCut = -1 And cutFittings.X2_CanbeCut = -1) Then
                InfoMsg("les raccords ne sont pas compatible avec cette function !." & vbNewLine & "L'action va être annulé !.", "Coupe des raccords", "Cause :" & vbNewLine & "Les raccords ne peuvent pas être coupés" & vbNewLine & "Les raccords ne sont pas compatible (mettre à jour les raccords)")
                Return Result.Cancelled
            End If

            ' Get connector Origin 
            Dim vect As XYZ = (locationPoint1.Point - locationPoint2.Point).Normalize
            ' vect points from the second fitting's location toward the first; with it and the
            ' second fitting's point, GetConnectorClosestTo picks the connector of fitting 1 that
            ' faces fitting 2. Nothing is treated as fittings that are too far apart.
            MainConnector = GetConnectorClosestTo(Elem1, locationPoint2.Point, vect)

            If MainConnector IsNot Nothing Then
                ' Revit contextual menu (plumbing)
                Dim msc As New CsConnectorFitting(doc, Elem1, Fitting1, MainConnector)
            Else
                Message = "Les éléments doivent être connectés ou proche !."
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                Return Result.Cancelled
            End If

            Dim vect1 As XYZ = (locationPoint2.Point - locationPoint1.Point).Normalize
            ' Mirror of the lookup above: the direction is reversed so that the connector of
            ' fitting 2 facing fitting 1 is chosen.
            LinkedConnector = GetConnectorClosestTo(Elem2, locationPoint1.Point, vect1)
            If LinkedConnector IsNot Nothing Then
                Dim msc As New CsConnectorFitting(doc, Elem2, Fitting2, LinkedConnector)
            Else
                Message = "Les éléments doivent être connectés ou proche !."
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                Return Result.Cancelled
            End If

            ' Check if fittings are colllinear
            If IsCollinear(MainConnector.CoordinateSystem.BasisZ, LinkedConnector.CoordinateSystem.BasisZ) = False Then
                ' Connectors whose Z axes are not collinear cannot be brought back together by a
                ' straight move, so they are rejected with the same message.
                Message = "Les éléments doivent être connectés ou proche !."
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                Return Result.Cancelled
            End If

            ' Check if fittings are connected
            Dim strMsgErr As String
            ' The facing connectors count as connected only if their origins coincide within _eps
            ' (1e-6 in Revit internal feet); separated fittings are refused.
            If MainConnector.Origin.IsAlmostEqualTo(LinkedConnector.Origin, _eps) = False Then
                strMsgErr = "Les deux raccords doivent être connectés !."
                Dim tdMsgErr As New TaskDialog("Coupe de raccords")
                tdMsgErr.MainContent = strMsgErr
                tdMsgErr.MainIcon = TaskDialogIcon.TaskDialogIconWarning
                tdMsgErr.Show()
                Return Result.Cancelled
            End If

            ' Form Cut Fittings
            Dim cutFittingsForm As New CutFittings
            ' Setting Owner to Revit's main window handle parents the WPF dialog to Revit, so it
            ' stays in front of Revit while ShowDialog blocks.
            Dim interops As New WindowInteropHelper(cutFittingsForm) With {.Owner = uiApp.MainWindowHandle}
            With cutFittingsForm
                With .ObjProperties
                    .Status = "..."
                    .MinInterAxis = cutFittings.MinInterAxis
                    .MaxInterAxis = cutFittings.MaxInterAxis
                    .InterAxis = cutFittings.InterAxis
                    .NewInterAxis = .InterAxis
                    ' Min Max
                    .ValueContraint.MinInclusive = .MinInterAxis
                    .ValueContraint.MaxInclusive = .MaxInterAxis
                    .ValueContraint.Nullable = False
                End With
                .ShowDialog()
                ' Only an OK result with a changed value reaches CalculCut; for example, InterAxis
                ' 150 with NewInterAxis 150 returns Cancelled, and closing the dialog or
                ' cancelling it does the same, with no transaction opened in either case.
                If .DialogResult.HasValue = True Then
                    If .DialogResult.Value = True Then
                        If .ObjProperties.InterAxis <> .ObjProperties.NewInterAxis Then
                            newInterAxis = .ObjProperties.NewInterAxis
                            cutFittings.CalculCut(cutFittings.InterAxis, newInterAxis)
                        Else
                            Return Result.Cancelled
                        End If
                    Else
                        Return Result.Cancelled
                    End If
                Else
                    Return Result.Cancelled
                End If
            End With

            ' Commit Cut fitting
            Using tgTrans As New TransactionGroup(doc)
                ' Each step commits its own transaction; any Catch rolls back the whole group,
                ' undoing steps already committed, so a failure never leaves the fittings half
                ' edited.
                tgTrans.Start("Coupe les raccords")
                Using trans As New Transaction(doc)
                    ' Disconnect two elements
                    trans.Start("Déconnecte 2 éléments")

                    ' Disconnect two elements
                    Try
                        ' The fitting is detached from its current partner, if any, before its
                        ' length changes; with no partner the transaction commits with no change.
                        Dim Partner As Connector = GetIsConnectedAt(MainConnector)

                        If Partner IsNot Nothing Then
                            MainConnector.DisconnectFrom(Partner)
                        End If

                        trans.Commit()
                    Catch ex As Exception
                        ' A transaction failed to commit for some reason, report the error to the user.
                        tgTrans.RollBack()
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                        Return Result.Failed
                    End Try
                End Using

                Using trans1 As New Transaction(doc)
                    ' modification du  K -------------------------------------------------
                    trans1.Start("Coupe le 1er raccord")

                    Try
                        ' The parameter name is built from the index chosen by CsCutFittings, for
                        ' example index 2 gives "K2". The value is written in millimetres, and a
                        ' family without that parameter is left unchanged without an error.
                        Dim paraName_X1 As String = "K" & cutFittings.X1_IndexXc.ToString
                        If ExistParameter(Elem1, paraName_X1) Then
                            SetParaDbl(Elem1, paraName_X1, cutFittings.NewK1, UnitTypeId.Millimeters)
                        End If
                        trans1.Commit()
                    Catch ex As Exception
                        ' A transaction failed to commit for some reason, report the error to the user.
                        tgTrans.RollBack()
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                        Return Result.Failed
                    End Try
                End Using

                Using trans2 As New Transaction(doc)
                    ' modification du  K -------------------------
                    trans2.Start("Coupe le 2ème raccord")

                    Try
                        ' Same update for the second fitting, using its own index and NewK2.
                        Dim paraName_X2 As String = "K" & cutFittings.X2_IndexXc.ToString
                        If ExistParameter(Elem2, paraName_X2) Then
                            SetParaDbl(Elem2, paraName_X2, cutFittings.NewK2, UnitTypeId.Millimeters)
                        End If
                        trans2.Commit()
                    Catch ex As Exception
                        ' A transaction failed to commit for some reason, report the error to the user.
                        tgTrans.RollBack()
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                        Return Result.Failed
                    End Try
                End Using
                ' Reconnect two elements
                Using trans3 As New Transaction(doc)

                    trans3.Start("Reconnect")

                    Try
                        MainConnector.Origin.DistanceTo(LinkedConnector.Origin)
                        ' Move translates fitting 1 by the vector from its connector origin to the
                        ' linked connector origin, closing the gap left by the new K values. The
                        ' connection is made only if Move succeeds and IsSameOrigin confirms that
                        ' the two origins now coincide.
                        If Fitting1.Location.Move(LinkedConnector.Origin - MainConnector.Origin) Then ' Deplacepent du premier raccord
                            If IsSameOrigin(MainConnector, LinkedConnector) Then
                                MainConnector.ConnectTo(LinkedConnector)
                            End If
                        End If

                        trans3.Commit()
                    Catch ex As Exception
                        ' A transaction failed to commit for some reason, report the error to the user.
                        tgTrans.RollBack()
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                        Return Result.Failed
                    End Try
                End Using

                ' Assimilate merges the four committed transactions into one undo entry named
                ' "Coupe les raccords".
                tgTrans.Assimilate()
                Return Result.Succeeded
            End Using

        Catch ex As Exception
            ' Any other exception ends the command as Failed and passes its message back to Revit.
            Message = ex.Message
            Return Result.Failed
        End Try
    End Function

    ''' <summary>
    ''' Same availability rule as the other commands: project documents only, never family documents
    ''' or no document.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns True if the Z axes are parallel, or if, for both X and Y, the absolute coordinate of
    ''' the first origin minus that of the second is below _eps; otherwise the function keeps its
    ''' default value of False.
    ''' </summary>
    Private Function IsXYAligned(Cn1 As Connector, Cn2 As Connector) As Boolean
        If IsParallel(Cn1.CoordinateSystem.BasisZ, Cn2.CoordinateSystem.BasisZ) Then
            IsXYAligned = True
        End If

        If (Math.Abs(Cn1.CoordinateSystem.Origin.X) - Math.Abs(Cn2.CoordinateSystem.Origin.X) < _eps) And
            (Math.Abs(Cn1.CoordinateSystem.Origin.Y) - Math.Abs(Cn2.CoordinateSystem.Origin.Y) < _eps) Then
            IsXYAligned = True
        End If

    End Function

    ''' <summary>
    ''' Distance between the two fittings' location points, measured in feet and converted with
    ''' FeetToUnit to millimetres, with 2 as the rounding argument; both locations must be
    ''' LocationPoints.
    ''' </summary>
    Private Function GetDistanceFittings(Fis_1 As FamilyInstance, Fis_2 As FamilyInstance) As Double

        Dim MpcLocPoint1 As LocationPoint = TryCast(Fis_1.Location, LocationPoint)
        Dim MpcLocPoint_ft_1 As String = MpcLocPoint1.Point.XyzToString(UnitDisplayType.Feet)

        Dim MpcLocPoint2 As LocationPoint = TryCast(Fis_2.Location, LocationPoint)
        Dim MpcLocPoint_ft_2 As String = MpcLocPoint2.Point.XyzToString(UnitDisplayType.Feet)

        Return MpcLocPoint1.Point.DistanceTo(MpcLocPoint2.Point).FeetToUnit(UnitDisplayType.Millimeters, 2)
    End Function

    ''' <summary>
    ''' Reports whether the element has the parameter "X1_CanBeCut"; xIndex is fixed at 1, so only
    ''' that first name is tested.
    ''' </summary>
    Private Function IsCompatible(Elem As Element) As Boolean

        Dim xIndex As Integer = 1
        Return ExistParameter(Elem, "X" + xIndex.ToString + "_CanBeCut")

    End Function

    ''' <summary>
    ''' Shows a task dialog with msg as the main instruction and content as the detail text below
    ''' it.
    ''' </summary>
    Private Sub InfoMsg(msg As String, caption As String, content As String)
        Dim tdMsg As New TaskDialog(caption)
        With tdMsg
            .MainInstruction = msg
            .MainContent = content
        End With
        tdMsg.Show()
    End Sub

End Class
