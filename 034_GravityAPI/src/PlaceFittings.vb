' Moves and turns a fitting-type family instance onto a connector of another element, and can also
' connect the two. Two small commands differ only in the Connect flag they pass to
' PlaceFittings.ExecuteCmd. ExecuteCmd picks a source family instance and then a target, either a
' pipe or one of several family categories, and each time takes the connector nearest the click.
' In one transaction it then sets the source's level, rotates the source so its connector faces
' the target's, and resizes its diameter when the radii differ. Last, it regenerates and moves the
' source so the two connectors coincide. GetViewType sets the pick mode and prompt, and
' GetAssociatedParameter finds the instance parameter behind a connector's diameter.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.DB.Electrical
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.DB.Architecture
Imports Gravity.API.Common
Imports Gravity.API.My
Imports Autodesk.Revit.ApplicationServices

''' <summary>
''' Manual transaction and regeneration mean ExecuteCmd must open its own Transaction and call
''' Regenerate before reading moved geometry.
''' </summary>
<TransactionAttribute(TransactionMode.Manual)> _
<RegenerationAttribute(RegenerationOption.Manual)> _
<JournalingAttribute(JournalingMode.UsingCommandData)> _
Public Class CmdPlaceFittingNotConnect
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    ''' <summary>
    ''' Passing False aligns and moves the fitting but leaves its connector unconnected.
    ''' </summary>
    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements IExternalCommand.Execute
        'Placer le raccord
        Return PlaceFittings.ExecuteCmd(CommandData, Message, Elements, False)
    End Function

    ''' <summary>
    ''' Disabled when no document is open or when the active document is a family document.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If
    End Function
End Class

<TransactionAttribute(TransactionMode.Manual)> _
<RegenerationAttribute(RegenerationOption.Manual)> _
<JournalingAttribute(JournalingMode.UsingCommandData)> _
Public Class CmdPlaceFittingAndConnect
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    ''' <summary>
    ''' Passing True also connects the source connector to the target connector once they coincide.
    ''' </summary>
    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements IExternalCommand.Execute
        'Placer le raccord
        Return PlaceFittings.ExecuteCmd(CommandData, Message, Elements, True)
    End Function

    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If
    End Function
End Class

''' <summary>
''' Shared helpers and the common body of both placement commands; no instance state is kept.
''' </summary>
Public Class PlaceFittings
    ''' <summary>
    ''' Chooses the pick mode and prompt for the active view. Plans, ceiling plans included, and 3D
    ''' views pick an element, while elevations and sections pick a point on the element. Any other
    ''' view type returns ObjectType.Nothing and leaves the prompt as passed in.
    ''' </summary>
    Public Shared Function GetViewType(ByVal view As Autodesk.Revit.DB.View, ByRef PickObjectMessage As String) As Autodesk.Revit.UI.Selection.ObjectType
        Dim Ot As Autodesk.Revit.UI.Selection.ObjectType = ObjectType.Nothing
        Select Case view.ViewType
            'Cas par élément
            Case Autodesk.Revit.DB.ViewType.FloorPlan, Autodesk.Revit.DB.ViewType.CeilingPlan, Autodesk.Revit.DB.ViewType.ThreeD
                Ot = Autodesk.Revit.UI.Selection.ObjectType.Element
                PickObjectMessage = "Sélectionnez l'élément cible (Raccord, Tuyau ou Element sanitaire) en cliquant près d'un connecteur..."
            Case Autodesk.Revit.DB.ViewType.Elevation, Autodesk.Revit.DB.ViewType.Section
                Ot = Autodesk.Revit.UI.Selection.ObjectType.PointOnElement
                PickObjectMessage = "Sélectionnez sur l'élément cible (Raccord, Tuyau ou Element sanitaire) un point près d'un connecteur..."
        End Select

        Return Ot
    End Function

    ''' <summary>
    ''' Reads the connector's family-level info and asks which family parameter is associated with a
    ''' built-in parameter id, trying a second id if the first gives InvalidElementId. It then loads
    ''' that ParameterElement and returns the instance's parameter with the same definition, which
    ''' is the value that drives the connector size.
    ''' </summary>
    Public Shared Function GetAssociatedParameter(ByVal doc As Document, ByVal Fis As FamilyInstance, ByVal eConnector As Connector) As Autodesk.Revit.DB.Parameter

        ' Cherchez le “paramètre de famille associé” pour ce connecteur de raccord de tuyau
        Dim coninfo As MEPConnectorInfo = eConnector.GetMEPConnectorInfo()
        Dim mECPFamilyConnectorInfo As MEPFamilyConnectorInfo = coninfo
        'Paramètre de conduit circulaire "Diamètre"
        Dim connectorDiameterParamId As ElementId = mECPFamilyConnectorInfo.GetAssociateFamilyParameterId(New ElementId(CType(-1133415, BuiltInParameter)))
        If connectorDiameterParamId = ElementId.InvalidElementId Then
            'Cela peut arriver , parceque le paramètre biparamétrique "Diamètre" peut être associé à un paramètre de type nominal
            '"Nominal_Diameter"
            connectorDiameterParamId = mECPFamilyConnectorInfo.GetAssociateFamilyParameterId(New ElementId(-1133401))
        End If

        Dim connectorDiameterParam As ParameterElement = CType(doc.GetElement(connectorDiameterParamId), ParameterElement)

        Dim fisDiameterParameter As Autodesk.Revit.DB.Parameter = Fis.get_Parameter(connectorDiameterParam.GetDefinition())
        Dim ParamDiameterName As String = fisDiameterParameter.Definition.Name
        Dim ParamValue As Double = fisDiameterParameter.AsDouble.FeetToMilimeter

        Return fisDiameterParameter
    End Function
    ''' <summary>
    ''' Connect decides only whether the final ConnectTo call runs; every earlier step is the same
    ''' for both commands.
    ''' </summary>
    Public Shared Function ExecuteCmd(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As Autodesk.Revit.DB.ElementSet, ByVal Connect As Boolean) As Autodesk.Revit.UI.Result
        ' ptype is set only when the source's MEPModel is a MechanicalFitting. Otherwise it keeps
        ' its default value, which matters only for choosing the read-only warning text later.
        Dim ptype As Autodesk.Revit.DB.PartType
        Dim uiApp As UIApplication = CommandData.Application
        Dim UiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
        Dim doc As Document = UiDoc.Document

        'Selection de l'élément cible
        Dim SourceElement As Element, TargetElement As Element
        Dim SourceFamilyInstance As FamilyInstance = Nothing, TargetFamilyInstance As FamilyInstance = Nothing
        Dim SourceConnector As Connector = Nothing, TargetConnector As Connector = Nothing
        Dim levelId As Autodesk.Revit.DB.ElementId = Nothing
        Dim PickObjectMessage As String = String.Empty
        ' The pick mode depends on the view: element picks in plans and 3D, point picks in
        ' elevations and sections.
        Dim ObjType As ObjectType = GetViewType(UiDoc.ActiveView, PickObjectMessage)
        Try
            Try
                Dim Ref1 As Reference = UiDoc.Selection.PickObject(ObjType, New PlaceFittingSelectionFilter, PickObjectMessage)
                If Ref1 IsNot Nothing Then
                    Dim ptSelect As XYZ = Ref1.GlobalPoint
                    Dim PointSt As String = CsGeometrieUtils.PointToString(ptSelect, UnitDisplayType.Default)

                    SourceElement = doc.GetElement(Ref1.ElementId)
                    ' A picked element that is not a FamilyInstance throws here, and the outer
                    ' handler returns Failed with the exception text.
                    SourceFamilyInstance = CType(SourceElement, FamilyInstance)

                    Dim fisMEPModel = SourceFamilyInstance.MEPModel

                    If TypeOf fisMEPModel Is Autodesk.Revit.DB.Mechanical.MechanicalFitting Then
                        Dim mecFisting As MechanicalFitting = fisMEPModel
                        ptype = mecFisting.PartType
                    End If

                    ' The clicked point chooses which connector of a multi-connector fitting is
                    ' moved onto the target.
                    SourceConnector = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetFisConnectors(SourceFamilyInstance), ptSelect)
                    If SourceConnector Is Nothing Then
                        Message = "Cet élément ne contient pas de connecteur !."
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                        Return Autodesk.Revit.UI.Result.Cancelled
                    End If

                    Common.CsLevelUtility.GetLevelId(SourceFamilyInstance)

                    ' Only round connectors are accepted, because the resizing step works from
                    ' Radius.
                    If SourceConnector.Shape <> ConnectorProfileType.Round Then
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, "Le connecteur du raccord doit être du type rond !.")
                        Return Autodesk.Revit.UI.Result.Cancelled
                    End If
                Else
                    Return Autodesk.Revit.UI.Result.Cancelled
                End If
            Catch ex1 As Autodesk.Revit.Exceptions.OperationCanceledException
                Return Autodesk.Revit.UI.Result.Cancelled
            End Try
            Try
                Dim Ref2 As Reference = UiDoc.Selection.PickObject(ObjType, New PlaceFittingSelectionFilter, PickObjectMessage)
                If Ref2 IsNot Nothing Then
                    Dim ptSelect1 As XYZ = Ref2.GlobalPoint
                    Dim PointSt As String = CsGeometrieUtils.PointToString(ptSelect1, UnitDisplayType.Default)

                    TargetElement = doc.GetElement(Ref2.ElementId)

                    ' Family categories are validated like the source, while pipe curves take the
                    ' connector nearest the click without the round-shape or same-element checks.
                    Select Case TargetElement.Category.Id.Value
                        Case BuiltInCategory.OST_PipeAccessory, BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_SpecialityEquipment, BuiltInCategory.OST_PlumbingFixtures, BuiltInCategory.OST_MechanicalEquipment
                            TargetFamilyInstance = CType(TargetElement, FamilyInstance)

                            ' The source and target must be different elements; picking the same
                            ' instance twice cancels.
                            If (SourceFamilyInstance.Id.Equals(TargetFamilyInstance.Id)) Then
                                Message = My.Resources.Cls_ElementMustDifferent
                                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                                Return Autodesk.Revit.UI.Result.Cancelled
                            End If

                            TargetConnector = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetFisConnectors(TargetFamilyInstance), ptSelect1)
                            If TargetConnector Is Nothing Then
                                Message = "Cet élément ne contient pas de connecteur !."
                                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                                Return Autodesk.Revit.UI.Result.Cancelled
                            End If

                            Dim fisMEPModel = TargetFamilyInstance.MEPModel

                            If TypeOf fisMEPModel Is Autodesk.Revit.DB.Mechanical.MechanicalFitting Then
                                Dim mecFisting As MechanicalFitting = fisMEPModel
                                Dim targetPtype As PartType = mecFisting.PartType
                            End If

                            levelId = Common.CsLevelUtility.GetLevelId(TargetFamilyInstance)

                            If TargetConnector.Shape <> ConnectorProfileType.Round Then
                                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, "Le connecteur du raccord doit être du type rond !.")
                                Return Autodesk.Revit.UI.Result.Cancelled
                            End If

                        Case BuiltInCategory.OST_PipeCurves

                            Dim TargetPipe As Pipe = CType(TargetElement, Pipe)

                            TargetConnector = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetPipeConnectors(TargetPipe), ptSelect1)

                            levelId = TargetPipe.LevelId

                            ' A pipe whose LevelId is -1 has no direct level, so the level id is
                            ' read from a parameter instead.
                            If levelId.Value = -1L Then levelId = TargetPipe.get_Parameter(CType(-1114000, BuiltInParameter)).AsElementId

                    End Select

                Else
                    Return Autodesk.Revit.UI.Result.Cancelled
                End If
            Catch ex1 As Autodesk.Revit.Exceptions.OperationCanceledException
                Return Autodesk.Revit.UI.Result.Cancelled
            End Try

            ' Déplacer le raccord et le connecter
            If Not (SourceConnector Is Nothing) Then
                Using tr As New Transaction(doc)
                    Try
                        tr.Start("Place raccord")

                        ' The source takes the target's level only when its parameter is writable;
                        ' otherwise the level stays unchanged.
                        If Not SourceFamilyInstance.get_Parameter(CType(-1001352, BuiltInParameter)).IsReadOnly Then SourceFamilyInstance.get_Parameter(CType(-1001352, BuiltInParameter)).Set(levelId)

                        Dim CnctOrigin As XYZ = SourceConnector.Origin
                        Dim ZBasis As XYZ = SourceConnector.CoordinateSystem.BasisZ
                        Dim TargetZBasis As XYZ = TargetConnector.CoordinateSystem.BasisZ

                        ' The rotation axis is perpendicular to both connector directions. The dot
                        ' product is rounded to 8 decimals so that floating-point noise cannot
                        ' push it outside Acos's [-1,1] range.
                        Dim ZCross = ZBasis.CrossProduct(TargetZBasis).Normalize
                        Dim Angle = System.Math.Acos(Math.Round(ZBasis.DotProduct(TargetZBasis), 8))
                        Dim AngleDeg = CsConvertUnitUtils.ConvertRadianToDegrees(Angle)

                        Dim DirectionVector As XYZ = ZCross
                        Dim Rot As Boolean = True
                        ' Connectors must face opposite ways, so the rotation is the angle minus
                        ' 180°. For example, source Z (1,0,0) and target Z (0,1,0) give Angle π/2
                        ' and Ang -π/2. Rotating by -π/2 about the cross product (0,0,1) turns the
                        ' source Z to (0,-1,0), opposite the target.
                        Dim Ang As Double = Angle - CsConvertUnitUtils.ConvertDegreeToRadian(180)

                        ' For parallel directions the cross product is zero and cannot serve as an
                        ' axis, so the source's BasisX is used instead. Directions that already
                        ' face each other give Ang 0 and skip the rotation. Directions that point
                        ' the same way give Ang -π, which is switched to π for a half turn.
                        If CsGeometrieUtils.IsParallel(ZBasis, TargetZBasis) Then
                            DirectionVector = SourceConnector.CoordinateSystem.BasisX
                            If CsGeometrieUtils.IsZero(Ang, 0.001) Then
                                Rot = False
                            ElseIf Ang = -Math.PI Then
                                Ang = Math.PI
                            End If
                        End If
                        If Rot Then
                            ' The axis passes through the source connector's origin, so rotation
                            ' turns the fitting about that point without shifting it.
                            Dim RotationLine As Line = Line.CreateBound(CnctOrigin, CnctOrigin + DirectionVector)
                            'Rotation
                            Autodesk.Revit.DB.ElementTransformUtils.RotateElement(doc, SourceElement.Id, RotationLine, Ang)
                        End If

                        ' Diameter is written as twice the target radius in internal units. A
                        ' read-only parameter only triggers a warning, with a tee-specific message
                        ' when ptype is Tee, and placement continues at the old size.
                        If SourceConnector.Radius <> TargetConnector.Radius Then
                            Try
                                SourceConnector.GetMEPConnectorInfo()
                                Dim sourceDiameterParameter As Autodesk.Revit.DB.Parameter = GetAssociatedParameter(doc, SourceFamilyInstance, SourceConnector)
                                Dim ParamDiameterName As String = sourceDiameterParameter.Definition.Name
                                Dim ParamValue As Double = sourceDiameterParameter.AsDouble.FeetToMilimeter

                                If sourceDiameterParameter.IsReadOnly Then
                                    If ptype = PartType.Tee Then
                                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, String.Concat("les diamètres des raccords de Type ", ptype.ToString(), " sont en lecteure seule !." & vbCrLf & "Préferez les raccords de type Union." & vbCrLf & vbCrLf & "Le raccord sera déplacé et connecté, mais pas raccordé au bon diamètre !."))
                                    Else
                                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, String.Concat("le diamètre ", ParamDiameterName, " est en lecture seule !."))
                                    End If
                                Else
                                    sourceDiameterParameter.Set(TargetConnector.Radius * 2)
                                End If

                            Catch ex As Autodesk.Revit.Exceptions.ArgumentOutOfRangeException
                                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                            Catch ex As Autodesk.Revit.Exceptions.InvalidOperationException
                                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                            Catch ex As Exception
                                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                            End Try
                        End If

                        ' With manual regeneration the connector origin would still reflect the
                        ' state before the rotation and resizing. Regenerating first makes the
                        ' offset below correct.
                        doc.Regenerate()
                        ' V is the translation that lands the source connector on the target. For
                        ' example, a source connector at (2,0,0) and a target connector at (5,1,0)
                        ' give V = (3,1,0).
                        Dim V As XYZ = TargetConnector.Origin - SourceConnector.Origin
                        'Déplacement
                        Autodesk.Revit.DB.ElementTransformUtils.MoveElement(doc, SourceElement.Id, V)

                        ' Connecting happens only for CmdPlaceFittingAndConnect; the connectors
                        ' already coincide at this point.
                        If Connect Then
                            ' Branchement
                            SourceConnector.ConnectTo(TargetConnector)
                        End If

                        tr.Commit()

                    Catch ex As Exception
                        ' Any failure inside the transaction undoes the level change, rotation,
                        ' resizing and move together, then shows the error and returns Failed.
                        tr.RollBack()
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                        Return Autodesk.Revit.UI.Result.Failed
                    End Try
                End Using

            End If
            Return Autodesk.Revit.UI.Result.Succeeded
        Catch ex As Exception
            ' Failures outside the placement transaction, such as invalid casts after a pick,
            ' return Failed with the full exception text in Message.
            Message = ex.ToString()
            Return Autodesk.Revit.UI.Result.Failed
        End Try
    End Function

End Class
