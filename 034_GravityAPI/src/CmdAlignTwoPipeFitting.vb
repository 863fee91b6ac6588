' A Revit external command that aligns one pipe fitting onto a second fitting, equipment,
' accessory or pipe, then can join the two with a new pipe. Execute runs two pick steps, each of
' which stops the command on a bad pick or returns Cancelled on Esc. They fill the shared locals:
' the nearest connector on each element, the first fitting's part type and the second element's
' level. One transaction then sets the first fitting's level, rotates and possibly resizes it, and
' moves it in front of the second connector. InsertPipe runs inside that same transaction, so any
' exception rolls back every change.
#Region " Imports "

Imports Autodesk.Revit
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.Attributes

Imports Gravity.API.Common
Imports Gravity.API.DataExtention


Imports Gravity.API.Common.CsEnumExtensions
Imports Gravity.API.Common.UnitsExtensionMethods

Imports Gravity.API.DataExtention.EntityTypeEnum
Imports Gravity.API.DataExtention.ExtendedTypeService
Imports Autodesk.Revit.DB.Plumbing

#End Region ' Imports

''' <summary>
''' Manual transaction mode means Revit opens no transaction for the command, so Execute must start
''' and commit its own before changing the model.
''' </summary>
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdAlignTwoPipeFitting
    Implements Autodesk.Revit.UI.IExternalCommand, Autodesk.Revit.UI.IExternalCommandAvailability

    ''' <summary>
    ''' Vérifie si la commande est disponible.
    ''' </summary>
    Public Function IsCommandAvailable(ByVal applicationData As Autodesk.Revit.UI.UIApplication, ByVal selectedCategories As Autodesk.Revit.DB.CategorySet) As Boolean Implements Autodesk.Revit.UI.IExternalCommandAvailability.IsCommandAvailable
        ' Without an active document there is nothing to pick from, so the command is disabled.
        If applicationData.ActiveUIDocument IsNot Nothing Then
            ' Family documents are excluded; the command is offered only in project documents.
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Exécute la macro complète .
    ''' </summary>
    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute

        Dim app As Autodesk.Revit.UI.UIApplication = CommandData.Application
        Dim uidoc As UIDocument = app.ActiveUIDocument
        Dim doc As Document = uidoc.Document
        Dim Application As Autodesk.Revit.ApplicationServices.Application = app.Application

        Dim element1 As Element
        Dim element2 As Element
        Dim fiFirst As FamilyInstance = Nothing
        Dim fiSecond As FamilyInstance = Nothing
        Dim connector1 As Connector = Nothing
        Dim connector2 As Connector = Nothing
        Dim fisLevelFirstId As ElementId = Nothing
        Dim fisLevelSecondId As ElementId = Nothing
        ' Used only to format the clicked points as text.
        Dim unitDisplay As UnitDisplayType = UnitDisplayType.Meter
        ' Stays at the enum's default when the first element's MEP model is not a
        ' MechanicalFitting; it only chooses which read-only warning is shown.
        Dim currentPartType As PartType

        ' PickObject throws OperationCanceledException when the user presses Esc, which this block
        ' maps to Result.Cancelled rather than Failed.
        Try
            ' Demande à l'utilisateur de sélectionner le premier raccord 
            Dim ref1 As Reference = uidoc.Selection.PickObject(ObjectType.Element, New PlaceFittingSelectionFilter, My.Resources.Cls_SelectFirstFittingNearConnector)

            If (ref1 IsNot Nothing) Then
                ' The click point, not the element, decides which connector is used: the connector
                ' nearest to it is taken.
                Dim P1 As XYZ = ref1.GlobalPoint ' position du 1er clic
                Dim pointString As String = CsGeometrieUtils.PointToString(P1, unitDisplay)

                element1 = doc.GetElement(ref1.ElementId)
                fiFirst = TryCast(element1, FamilyInstance)
                If (fiFirst Is Nothing) Then
                    Message = "Le premier élément doit être un raccord !."
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                    Return Result.Failed
                End If

                Dim mepModel As MEPModel = fiFirst.MEPModel

                If (TypeOf mepModel Is MechanicalFitting) Then
                    currentPartType = CType(mepModel, MechanicalFitting).PartType
                End If

                ' Of all the fitting's connectors, the one closest to P1 becomes the connector
                ' that will be turned to face the second element.
                connector1 = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetFisConnectors(fiFirst), P1)

                If (connector1 Is Nothing) Then
                    Message = "Cet élément ne contient pas de connecteur !."
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                    Return Result.Failed
                End If

                fisLevelFirstId = CsLevelUtility.GetLevelId(fiFirst)

                ' Only round connectors are accepted, because the later resize step works from
                ' Radius and diameter.
                If (connector1.Shape <> ConnectorProfileType.Round) Then
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, "Le connecteur du raccord doit être du type rond !.")
                    Return Result.Failed
                End If
            Else
                Return Result.Failed
            End If
        Catch ex As Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        Try
            ' Demande à l'utilisateur de sélectionner le deuxième raccord 
            Dim ref2 As Reference = uidoc.Selection.PickObject(ObjectType.Element, New PlaceFittingSelectionFilter, My.Resources.Cls_SelectSecondFittingNearConnector)

            If (ref2 IsNot Nothing) Then

                Dim P2 As XYZ = ref2.GlobalPoint
                Dim strPt2 As String = CsGeometrieUtils.PointToString(P2, unitDisplay)

                element2 = doc.GetElement(ref2.ElementId)

                ' The category id is compared with the BuiltInCategory values; fittings,
                ' mechanical equipment and pipe accessories take the family-instance path, and
                ' pipes take the branch below.
                If (element2.Category.Id.Value = BuiltInCategory.OST_PipeFitting) OrElse (element2.Category.Id.Value = BuiltInCategory.OST_MechanicalEquipment) OrElse (element2.Category.Id.Value = BuiltInCategory.OST_PipeAccessory) Then
                    fiSecond = element2

                    ' Picking the same fitting twice would align it with itself, so the command
                    ' stops.
                    If (fiFirst.Id.Equals(fiSecond.Id)) Then
                        Message = My.Resources.Cls_ElementMustDifferent
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                        Return Result.Failed
                    End If

                    connector2 = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetFisConnectors(fiSecond), P2)

                    If (connector2 Is Nothing) Then
                        Message = "Cet élément ne contient pas de connecteur !."
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                        Return Result.Failed
                    End If

                    Dim mepModelSecond As MEPModel = fiSecond.MEPModel
                    Dim currentPartType2 As PartType

                    If (TypeOf mepModelSecond Is MechanicalFitting) Then
                        currentPartType2 = CType(mepModelSecond, MechanicalFitting).PartType
                    End If

                    fisLevelSecondId = CsLevelUtility.GetLevelId(fiSecond)

                    If (connector2.Shape <> ConnectorProfileType.Round) Then
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, "Le connecteur du raccord doit être du type rond !.")
                        Return Result.Failed
                    End If

                ElseIf element2.Category.Id.Value = BuiltInCategory.OST_PipeCurves Then
                    Dim fisPipeSecond As Pipe
                    fisPipeSecond = element2
                    connector2 = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetPipeConnectors(fisPipeSecond), P2)
                    fisLevelSecondId = fisPipeSecond.LevelId

                    ' A LevelId value of -1 means the pipe reports no level, so the start level
                    ' parameter is read instead.
                    If (fisLevelSecondId.Value = -1) Then
                        fisLevelSecondId = fisPipeSecond.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId
                    End If
                Else
                    ' Any other category ends the command without a message.
                    Return Result.Failed
                End If
            Else
                Return Result.Failed
            End If
        Catch ex As Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        ' Le niveau des 2 raccords doit être le même

        Dim dOffset As Double = 0.0
        ' Measured before anything moves; the same gap is kept after the move, but along the
        ' second connector's direction.
        dOffset = connector1.Origin.DistanceTo(connector2.Origin)

        ' Start the transaction
        If (connector1 IsNot Nothing) Then
            Using tx As New Transaction(doc)

                Try
                    tx.Start(My.Resources.Cls_Trans_CmdAlignTwoPipeFitting_Title)

                    ' Gives the first fitting the second element's level, so both end up on the
                    ' same level.
                    fiFirst.Parameter(BuiltInParameter.INSTANCE_REFERENCE_LEVEL_PARAM).Set(fisLevelSecondId)

                    ' Rotation du connecteur en face du deuxième connecteur
                    Dim origin As XYZ = connector1.Origin
                    Dim z1 As XYZ = connector1.CoordinateSystem.BasisZ
                    Dim z2 As XYZ = connector2.CoordinateSystem.BasisZ
                    Dim axis As XYZ = z1.CrossProduct(z2).Normalize()
                    ' The dot product is rounded to 8 places so that floating error cannot push it
                    ' past ±1, which would make Acos return NaN.
                    Dim angleRadians As Double = Math.Acos(Math.Round(z1.DotProduct(z2), 8))
                    Dim angleDegree As Double = CsConvertUnitUtils.ConvertRadianToDegrees(angleRadians)
                    Dim axisRotated As XYZ = axis
                    Dim shadRotate As Boolean = True
                    ' Subtracting π turns the angle between the two directions into the turn that
                    ' makes z1 point against z2. Example: z1=(1,0,0), z2=(0,1,0) gives angle π/2,
                    ' axis (0,0,1) and finalAngle −π/2, which turns z1 to (0,−1,0), facing z2.
                    Dim finalAngle As Double = angleRadians - CsConvertUnitUtils.ConvertDegreeToRadian(180.0)
                    Dim IsParallel As Boolean

                    ' test si les axes des connecteurs sont parallèles
                    ' les produits scalaires égaux 1 ou -1 indiquent que les deux vecteurs sont parallèles
                    ' le produit scalaire étant égal a 1 lorsque les deux vecteurs sont orientés dans le même sens
                    ' et -1 lorsque les vecteurs sont dans le sens opposé
                    ' si les deux vecteurs sont á angle droit entre eux, le produit scalaire est égaux á 0

                    IsParallel = CsGeometrieUtils.IsParallel(z1, z2)

                    ' For parallel axes the cross product gives no usable axis, so the connector's
                    ' own BasisX, which is perpendicular to its direction, is used instead.
                    If (IsParallel = True) Then
                        axisRotated = connector1.CoordinateSystem.BasisX

                        ' The axes already point in opposite directions (dot −1, angle π), so the
                        ' connectors face each other and no rotation is needed.
                        If (CsGeometrieUtils.IsZero(finalAngle, 0.001) = True) Then
                            shadRotate = False
                        ElseIf (finalAngle = -Math.PI) Then
                            finalAngle = Math.PI
                        End If
                    End If

                    If (shadRotate = True) Then
                        Dim axisOrigin As XYZ = origin
                        Dim axisDir As XYZ = origin + axisRotated
                        ' The rotation axis passes through connector1's origin, so that point
                        ' stays put while the fitting turns.
                        Dim rotationAxis As Line = Line.CreateBound(axisOrigin, axisDir)
                        ElementTransformUtils.RotateElement(doc, element1.Id, rotationAxis, finalAngle)
                    End If

                    ' When the radii differ, the first fitting's diameter parameter is set to the
                    ' second connector's diameter. Any failure only shows a message, and the
                    ' fitting is still moved.
                    If (connector1.Radius <> connector2.Radius) Then
                        Try
                            connector1.GetMEPConnectorInfo()

                            Dim dimension1 As Autodesk.Revit.DB.Parameter = CsConnectorUtils.GetAssociatedParameter(doc, fiFirst, connector1)
                            Dim name As String = dimension1.Definition.Name
                            Dim dDiameter1 As Double = dimension1.AsDouble.FeetToMilimeter

                            ' A read-only diameter cannot be changed. For tees a longer message
                            ' says the fitting will be moved and connected but left at its old
                            ' diameter.
                            If (dimension1.IsReadOnly = True) Then
                                If (currentPartType = PartType.Tee) Then
                                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, "les diamètres des raccords de Type " & currentPartType.ToString() & " sont en lecteure seule" & " !." & vbCrLf & "Préferez les raccords de type Union." & vbCrLf & vbCrLf & "Le raccord sera déplacé et connecté, mais pas raccordé au bon diamètre" & " !.")
                                Else
                                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, "le diamètre " & name & " est en lecture seule !.")
                                End If
                            Else
                                ' Radius is in Revit internal feet, so twice it is the diameter in
                                ' the same units the parameter stores.
                                dimension1.Set(connector2.Radius * 2)
                            End If

                        Catch ex As Exceptions.ArgumentOutOfRangeException
                            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                        Catch ex As Exceptions.InvalidOperationException
                            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                        Catch ex As Exception
                            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                        End Try
                    End If

                    ' Regenerates the model so that the rotation and resize are applied before
                    ' connector1.Origin and the radii are read again below.
                    doc.Regenerate()

                    ' Places connector1 dOffset feet out from connector2 along z2. Example:
                    ' connector2 at (0,0,0) with z2=(0,0,1) and the connectors first 2 ft apart
                    ' puts connector1 at (0,0,2).
                    Dim offsetVector As XYZ = connector2.Origin.Add(z2.Multiply(dOffset)).Subtract(connector1.Origin)
                    ElementTransformUtils.MoveElement(doc, element1.Id, offsetVector)

                    ' Création de la gaine entre les deux connecteurs
                    InsertPipe(app, connector1, connector2, fisLevelSecondId, fiFirst)

                    ' The alignment is committed whether or not InsertPipe created a pipe.
                    tx.Commit()
                    Return Result.Succeeded
                Catch e As Exception
                    ' Any exception from the steps above, including from InsertPipe, undoes the
                    ' level change, rotation, resize and move together.
                    tx.RollBack()
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, e.Message)
                    Return Result.Failed
                End Try
            End Using

            Return Result.Succeeded
        End If
    End Function

    ''' <summary>
    ''' Runs inside the caller's open transaction and returns the new pipe, or Nothing when the user
    ''' declines or when the two connector radii differ.
    ''' </summary>
    Private Function InsertPipe(ByVal uiapp As UIApplication, Con1 As Connector, Con2 As Connector, LevelId As ElementId, Fis As FamilyInstance) As Pipe

        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim doc As Document = uidoc.Document
        Dim MyPipe As Pipe = Nothing
        Dim Msg As String = My.Resources.Cls_PlacePipeBetweenTwoFittings

        Dim Dig As New TaskDialog(My.Resources.Cls_TaskDialog_PlaceAPipe_Title)
        Dig.MainContent = Msg

        Dig.MainIcon = TaskDialogIcon.TaskDialogIconNone
        Dig.CommonButtons = TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No
        Dig.DefaultButton = TaskDialogResult.Yes

        Dim Rslt As TaskDialogResult = Dig.Show()

        ' Any answer but Yes (No, Esc or the close button) creates no pipe and returns Nothing,
        ' but the caller still commits the alignment.
        If (Rslt <> TaskDialogResult.Yes) Then
            Return MyPipe
        End If

        ' Compared after the caller's resize and regenerate, so a successful resize allows the
        ' pipe to be created.
        Dim sameRadius As Boolean = CsGeometrieUtils.IsEqual(Con1.Radius, Con2.Radius)

        If (sameRadius = True) Then

            ' Picking an existing pipe gives the pipe type to reuse; per the prompt, Esc leads to
            ' choosing a type from a list instead.
            Dim sps As New CsSelectionPipeUtils(uidoc, "Piquez un endroit sur une gaine, ou press ESC pour sélectionner la gaine dans une liste...")
            Dim pipe1 As Pipe = sps.SelectPipe()

            ' With no pipe picked, the type comes from a dialog that is given the first fitting.
            If (pipe1 Is Nothing) Then
                Dim fisPipeType1 As Autodesk.Revit.DB.Plumbing.PipeType = Gravity.API.RoutingPreference.Tools.CsPipeSelectionUtils.GetPipeTypeWithDialog(uiapp, Fis)
                ' Creating the pipe between the two connectors joins it to both of them.
                MyPipe = Pipe.Create(uidoc.Document, fisPipeType1.Id, LevelId, Con1, Con2)
            Else
                MyPipe = Pipe.Create(uidoc.Document, pipe1.PipeType.Id, LevelId, Con1, Con2)
            End If

        Else
            ' Radii still differ, so no pipe is created; a warning is shown and Nothing is
            ' returned.
            Dim warningContent As String
            warningContent = My.Resources.Cls_TaskDialog_ConnectionSameDiameter_Content
            Dim DigWarning As New TaskDialog(My.Resources.Cls_TaskDialog_PlaceAPipe_Title)
            DigWarning.MainContent = warningContent
            DigWarning.MainIcon = TaskDialogIcon.TaskDialogIconWarning
            DigWarning.Show()
        End If

        Return MyPipe

    End Function

End Class
