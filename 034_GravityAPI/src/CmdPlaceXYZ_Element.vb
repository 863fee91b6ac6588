' Moves and reorients a picked pipe fitting so it sits on a second picked element, taking over
' that element's orientation and location point. Execute runs two picks: the first is limited by
' FittingSelectionFilter, and the second uses the object type that GetViewType chooses for the
' active view. In one transaction it applies the target's basis vectors through
' CsTransformUtils.SetTransform, then moves the fitting by the offset between the two location
' points. IsCommandAvailable disables the command outside project documents. Cancelling a pick
' returns Cancelled, and any other exception is caught at the outer level and its text returned in
' Message.
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.DB.Electrical
Imports Autodesk.Revit.DB.Architecture
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.UI

Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.Attributes

Imports Gravity.API.Common
Imports Autodesk.Revit.DB.Mechanical

''' <summary>
''' Manual transaction mode means every model change must happen inside the Transaction this command
''' opens itself.
''' </summary>
<Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual), Journaling(JournalingMode.NoCommandData)>
Public Class CmdPlaceXYZ_Element
    Implements Autodesk.Revit.UI.IExternalCommand
    Implements Autodesk.Revit.UI.IExternalCommandAvailability

    Public Function Execute(ByVal CommandData As Autodesk.Revit.UI.ExternalCommandData,
                            ByRef Message As String,
                            ByVal Elements As Autodesk.Revit.DB.ElementSet) _
        As Autodesk.Revit.UI.Result _
        Implements Autodesk.Revit.UI.IExternalCommand.Execute
        Try

            Dim uiApp As UIApplication = CommandData.Application
            Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
            Dim app As Application = uiApp.Application
            Dim Doc As Document = uiDoc.Document

            ' iLinst and iLocationPont_1 describe the fitting to move. iLinst_1 and iLocationPont
            ' describe the target, and iLocationPont stays Nothing unless the target is a family
            ' instance of one of the accepted categories.
            Dim iElem As Element
            Dim iLinst As FamilyInstance = Nothing
            Dim iLinst_1 As FamilyInstance = Nothing
            Dim iLocationPont_1 As LocationPoint = Nothing
            Dim iLocationPont As LocationPoint = Nothing

            Dim C_IRef As Autodesk.Revit.DB.Reference
            Dim PickObjectMessage As String = String.Empty

            ' retourner ViewType de la vue active
            Dim C_view As View = uiDoc.ActiveView
            ' The returned object type drives the second pick: Element in floor plans and 3D
            ' views, PointOnElement in elevations and sections, and Nothing in every other view,
            ' where the second pick takes whole elements.
            Dim C_vType As ObjectType = Me.GetViewType(C_view, PickObjectMessage)

            ' Sélectionner le LocationPoint d'un Raccord
            PickObjectMessage = "Sélectionnez un Raccord (XYZ)..."
            Try
                C_IRef = uiDoc.Selection.PickObject(ObjectType.Element, New FittingSelectionFilter(), PickObjectMessage)
                If C_IRef IsNot Nothing Then

                    Dim sPoint As String = C_IRef.GlobalPoint.PointToString(UnitDisplayType.Metric)
                    ' GetElement returns an Element, and assigning it to a FamilyInstance relies
                    ' on the filter having admitted only fitting instances.
                    iLinst = Doc.GetElement(C_IRef.ElementId)

                    Dim LvlId As ElementId = CsLevelUtility.GetLevelId(iLinst)
                    ' Taken before the transaction, this point is the start of the move vector
                    ' used later.
                    iLocationPont_1 = TryCast(iLinst.Location, LocationPoint)
                Else
                    Return Autodesk.Revit.UI.Result.Cancelled
                End If
            Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
                Return Autodesk.Revit.UI.Result.Cancelled
            End Try

            ' Sélectionner l'élément cible
            PickObjectMessage = "Sélectionnez un élément..."
            Try
                C_IRef = uiDoc.Selection.PickObject(If(C_vType = ObjectType.Nothing, ObjectType.Element, C_vType), PickObjectMessage)
                If C_IRef IsNot Nothing Then

                    Dim sPoint As String = C_IRef.GlobalPoint.PointToString(UnitDisplayType.Metric)
                    iElem = Doc.GetElement(C_IRef.ElementId)

                    ' Branches on the target's built-in category. An element with no category
                    ' makes this line throw, and the outer Catch turns that into Failed.
                    Select Case CType(iElem.Category.Id.Value, BuiltInCategory)
                        Case BuiltInCategory.OST_PipeAccessory, BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_PlumbingFixtures
                            iLinst_1 = DirectCast(iElem, FamilyInstance)
                            ' Picking the same fitting twice is refused with a dialog, and the
                            ' command ends as Cancelled rather than Failed.
                            If (iLinst.Id.Equals(iLinst_1.Id)) Then
                                Message = My.Resources.Cls_ElementMustDifferent
                                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                                Return Result.Cancelled
                            End If

                            Dim LvlId As ElementId = CsLevelUtility.GetLevelId(iLinst_1)
                            iLocationPont = TryCast(iLinst_1.Location, LocationPoint)

                        ' Pipes go through this branch without setting iLocationPont, so picking a
                        ' pipe ends with Succeeded and leaves the model unchanged.
                        Case BuiltInCategory.OST_PipeCurves
                            Dim iPipe As Pipe = DirectCast(iElem, Pipe)
                            ' A LevelId value of -1 marks a pipe with no level, in which case the
                            ' start level parameter is read instead.
                            If iPipe.LevelId.Value = -1 Then
                                Dim iParam As Autodesk.Revit.DB.Parameter = iPipe.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM)
                                Dim StartLevelId As ElementId = iParam.AsElementId
                            End If

                    End Select
                Else
                    Return Autodesk.Revit.UI.Result.Cancelled
                End If
            Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
                Return Autodesk.Revit.UI.Result.Cancelled
            End Try

            If iLocationPont IsNot Nothing Then

                Using Trans As New Transaction(Doc)
                    Try
                        Trans.Start("Place XYZ On Element")

                        Dim C_Transform As Transform = Transform.Identity
                        Dim C_Transform_1 As Transform = Transform.Identity

                        ' The target's transform supplies the three basis vectors copied into
                        ' C_Transform_1, so the fitting ends with the same orientation as the
                        ' target.
                        Dim iTransX As XYZ = iLinst_1.GetTransform().BasisX
                        Dim iTransZ As XYZ = iLinst_1.GetTransform().BasisZ
                        Dim iTransY As XYZ = iLinst_1.GetTransform().BasisY

                        C_Transform_1.BasisX = iTransX
                        C_Transform_1.BasisY = iTransY
                        C_Transform_1.BasisZ = iTransZ

                        C_Transform_1.Origin = iLocationPont.Point

                        CsTransformUtils.SetTransform(Doc, iLinst, C_Transform_1)

                        ' After the reorientation the fitting is moved by the target point minus
                        ' the fitting's stored point; a fitting at (2,0,0) and a target at (5,1,0)
                        ' give a move of (3,1,0).
                        iLinst.Location.Move(iLocationPont.Point - iLocationPont_1.Point)

                        Trans.Commit()

                    Catch ex As Exception
                        ' Rolling back undoes both the transform and the move together.
                        Trans.RollBack()
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                        Return Autodesk.Revit.UI.Result.Failed
                    End Try

                End Using

            End If

            Return Autodesk.Revit.UI.Result.Succeeded

        Catch ex As Exception
            Message = ex.ToString
            Return Autodesk.Revit.UI.Result.Failed
        End Try
    End Function


    ''' <summary>
    ''' Revit calls this to enable the command: it returns True only when a document is open and
    ''' that document is not a family document.
    ''' </summary>
    Public Function IsCommandAvailable(ByVal applicationData As Autodesk.Revit.UI.UIApplication,
                                       ByVal selectedCategories As Autodesk.Revit.DB.CategorySet) _
        As Boolean Implements Autodesk.Revit.UI.IExternalCommandAvailability.IsCommandAvailable

        If (Not applicationData.ActiveUIDocument Is Nothing) Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Chooses how the second pick works in the given view. PickObjectMessage is passed ByRef and
    ''' gets a view-specific prompt for plan, 3D, elevation and section views.
    ''' </summary>
    Private Function GetViewType(ByVal view As Autodesk.Revit.DB.View, ByRef PickObjectMessage As String) _
        As ObjectType
        Dim vType As ObjectType = ObjectType.Nothing


        Select Case view.ViewType
            Case ViewType.FloorPlan, ViewType.ThreeD
                ' une vue plan ou 3D

                vType = ObjectType.Element
                PickObjectMessage = "Sélectionnez l'élément cible (Raccord, Tuyau ou Element sanitaire) en cliquant près d'un connecteur..."

            Case ViewType.Elevation, ViewType.Section
                ' une vue élévation ou coupe

                vType = ObjectType.PointOnElement
                PickObjectMessage = "Sélectionnez sur l'élément cible (Raccord, Tuyau ou Element sanitaire) un point près d'un connecteur..."

            ' Ceiling plans, like every view type not listed here, keep ObjectType.Nothing and
            ' leave the prompt unchanged.
            Case ViewType.CeilingPlan
                ' une vue plan de plafond

            Case Else


        End Select
        Return vType
    End Function

End Class
