' Provides two Revit duct commands. PlaceDucts.ExecuteCmd has the user pick a source family
' instance and then a target (duct fitting, accessory, mechanical equipment or duct), and takes
' the connector nearest each pick point. In one transaction it sets the source's level, rotates
' the source so its connector faces the target's, tries to match the diameter, regenerates, moves
' the source onto the target connector and optionally connects the two. GetViewType sets the pick
' mode and prompt for the active view, and GetAssociatedParameter finds the family parameter
' behind a connector's diameter. CmdPlaceUnionDuct replaces a picked duct with two ducts joined by
' a union, then reconnects them to the original duct's neighbours.
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Electrical
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.DB.Structure
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Architecture
Imports Autodesk.Revit.DB.IFC
Imports Autodesk.Revit.DB.Analysis
Imports System.ComponentModel
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common


''' <summary>
''' Holds only shared functions and no state, so every call to ExecuteCmd works from its own locals.
''' </summary>
Public Class PlaceDucts


    ''' <summary>
    ''' Chooses how picks work in this view. 3D views, floor plans and ceiling plans pick a whole
    ''' element, while elevations and sections pick a point on an element. Other views return None
    ''' and leave the message as passed in.
    ''' </summary>
    Public Shared Function GetViewType(ByVal view As Autodesk.Revit.DB.View, ByRef PickObjectMessage As String) As Autodesk.Revit.UI.Selection.ObjectType
        Dim retType As ObjectType = ObjectType.Nothing
        Select Case view.ViewType
            Case ViewType.ThreeD, ViewType.FloorPlan, ViewType.CeilingPlan
                retType = ObjectType.Element
                PickObjectMessage = "Sélectionnez l'élément cible (Raccord, Gaine ou Element sanitaire) en cliquant près d'un connecteur..."
            Case ViewType.Elevation, ViewType.Section
                retType = ObjectType.PointOnElement
                PickObjectMessage = "Sélectionnez sur l'élément cible (Raccord, Gaine ou Element sanitaire) un point près d'un connecteur..."
        End Select
        Return retType
    End Function
    ''' <summary>
    ''' Reads the connector's MEP info and asks which family parameter is associated with the pipe
    ''' diameter. If none is, it asks for the curve (duct) diameter instead. It resolves that
    ''' ParameterElement to its definition and returns the instance's own parameter with that
    ''' definition, so a caller can read or set the actual size. Exceptions are not caught here;
    ''' ExecuteCmd wraps its call in a Try.
    ''' </summary>
    Public Shared Function GetAssociatedParameter(ByVal doc As Document, ByVal Fis As FamilyInstance, ByVal eConnector As Connector) As Autodesk.Revit.DB.Parameter
        eConnector.GetMEPConnectorInfo()
        Dim Info As MEPFamilyConnectorInfo = eConnector.GetMEPConnectorInfo
        Dim revitParamId As ElementId = Info.GetAssociateFamilyParameterId(New ElementId(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM))
        If revitParamId = ElementId.InvalidElementId Then
            revitParamId = Info.GetAssociateFamilyParameterId(New ElementId(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM))
        End If
        ' Maps the family-level parameter id to its definition, because the instance parameter can
        ' only be looked up by definition, not by the family parameter's id.
        Dim revitParamElem As Autodesk.Revit.DB.ParameterElement = doc.GetElement(revitParamId)
        Dim paramDefinition As Autodesk.Revit.DB.Definition = revitParamElem.GetDefinition
        Dim fisParameter As Autodesk.Revit.DB.Parameter = Fis.Parameter(paramDefinition)
        Dim paramName As String = fisParameter.Definition.Name
        Dim diamètre As Double = UnitsExtensionMethods.FeetToMilimeter(fisParameter.AsDouble)

        Return fisParameter

    End Function


    ''' <summary>
    ''' Returns Cancelled when the user presses Esc, nothing is picked or a check fails, Failed on
    ''' an exception, and Succeeded otherwise. Connect decides whether the two connectors are joined
    ''' after the move. Message is set on the connector-missing, same-element and exception paths.
    ''' </summary>
    Public Shared Function ExecuteCmd(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As ElementSet, ByVal Connect As Boolean) As Result

        Dim Result As Result
        Dim uiapp As UIApplication = CommandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim doc As Document = uidoc.Document

        Dim Fis As FamilyInstance = Nothing
        Dim TargetFis As FamilyInstance = Nothing

        Dim SourceConnector, TargetConnector As Connector

        Dim SourceElement As Element
        Dim TargetElement As Element

        SourceConnector = Nothing
        TargetConnector = Nothing
        Dim fittingPartType As PartType

        Dim LvlId As ElementId = Nothing

        Dim PickObjectMessage As String = String.Empty
        ' Computed once and reused for both picks, so the source and the target are picked in the
        ' same mode with the same prompt.
        Dim ViewType As ObjectType = GetViewType(uidoc.ActiveView, PickObjectMessage)

        Try

            'Pick Object

            Try
                ' First pick is the source element, the one that will be moved. Its global point
                ' chooses which of its connectors is used.
                Dim pickedObj As Reference = uidoc.Selection.PickObject(ViewType, New PlaceDuctSelectionFilter(), PickObjectMessage)

                If Not pickedObj Is Nothing Then


                    Dim p As XYZ = pickedObj.GlobalPoint
                    Dim s As String = CsGeometrieUtils.PointToString(p, UnitDisplayType.Default)

                    SourceElement = doc.GetElement(pickedObj.ElementId)
                    ' A pick that is not a FamilyInstance throws here, and the outer Catch turns
                    ' that into Failed with the exception text.
                    Fis = CType(SourceElement, FamilyInstance)


                    Dim md As MEPModel = Fis.MEPModel

                    If TypeOf md Is MechanicalFitting Then

                        ' Recorded only for mechanical fittings. It is read later just to choose
                        ' the wording of the read-only diameter message (Tee versus other parts).
                        fittingPartType = DirectCast(md, MechanicalFitting).PartType

                    End If

                    ' Nearest connector to the click point, so the user chooses which end of the
                    ' fitting to attach by clicking near it.
                    SourceConnector = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetFisConnectors(Fis), p)

                    If SourceConnector Is Nothing Then
                        Message = "Cet élément ne contient pas de connecteur !."
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                        Result = Result.Cancelled
                        Return Result
                    Else
                        CsLevelUtility.GetLevelId(Fis)
                    End If

                    ' Both connectors must be round, since diameter matching below works from
                    ' Connector.Radius.
                    If Not SourceConnector.Shape = ConnectorProfileType.Round Then
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, "Le connecteur du raccord doit être du type rond !.")
                        Result = Result.Cancelled
                        Return Result
                    End If
                Else
                    Result = Result.Cancelled
                    Return Result
                End If
            Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
                Result = Result.Cancelled
                Return Result
            End Try

            Try
                ' Second pick is the target. It stays in place, and the source is aligned to it.
                Dim pickedObj As Reference = uidoc.Selection.PickObject(ViewType, New PlaceDuctSelectionFilter(), PickObjectMessage)

                If Not pickedObj Is Nothing Then

                    Dim p2 As XYZ = pickedObj.GlobalPoint
                    Dim s2 As String = CsGeometrieUtils.PointToString(p2, UnitDisplayType.Default)

                    TargetElement = doc.GetElement(pickedObj.ElementId)
                    ' Branches on the target's category. Family-instance categories and duct
                    ' curves need different connector lookups and level sources.
                    Select Case CType(TargetElement.Category.Id.Value, BuiltInCategory)
                        Case BuiltInCategory.OST_DuctFitting, BuiltInCategory.OST_DuctAccessory, BuiltInCategory.OST_MechanicalEquipment

                            TargetFis = CType(TargetElement, FamilyInstance)

                            ' Picking the same instance twice would make the element align to
                            ' itself, so it is rejected.
                            If Fis.Id.Equals(TargetFis.Id) Then
                                Message = My.Resources.Cls_ElementMustDifferent
                                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                                Result = Result.Cancelled
                                Return Result
                            End If

                            TargetConnector = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetFisConnectors(TargetFis), p2)

                            If TargetConnector Is Nothing Then
                                Message = "Cet élément ne contient pas de connecteur !."
                                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                                Result = Result.Cancelled
                                Return Result
                            Else

                                Dim md As MEPModel = TargetFis.MEPModel

                                If TypeOf md Is MechanicalFitting Then

                                    Dim partType2 As PartType = DirectCast(md, MechanicalFitting).PartType

                                End If
                                ' The target's level becomes the source's FAMILY_LEVEL_PARAM
                                ' inside the transaction.
                                LvlId = CsLevelUtility.GetLevelId(TargetFis)


                                If Not TargetConnector.Shape = ConnectorProfileType.Round Then
                                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, "Le connecteur du raccord doit être du type rond !.")
                                    Result = Result.Cancelled
                                    Return Result
                                End If
                            End If

                            'Cas Gaine
                        Case BuiltInCategory.OST_DuctCurves

                            ' For a duct target, the connector is the duct end nearest the second
                            ' pick point.
                            Dim Gaine As Duct = CType(TargetElement, Duct)
                            TargetConnector = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetDuctConnectors(Gaine), p2)
                            LvlId = Gaine.LevelId

                            ' A value of -1 is the invalid id. In that case the level is read from
                            ' the duct's start level parameter instead.
                            If LvlId.Value = -1 Then
                                LvlId = Gaine.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId()
                            End If
                    End Select
                Else
                    Result = Result.Cancelled
                    Return Result
                End If



            Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
                Result = Result.Cancelled
                Return Result
            End Try

            If Not SourceConnector Is Nothing Then

                Using docTrans As New Transaction(doc)
                    Try

                        ' All model changes (level, rotation, resize, move, connect) run in this
                        ' single transaction, and any exception in it rolls all of them back.
                        docTrans.Start("Place raccord")
                        'permet de définir le niveau du raccord à placer
                        Dim prmLvlRaccord As Autodesk.Revit.DB.Parameter = Fis.Parameter(BuiltInParameter.FAMILY_LEVEL_PARAM)
                        prmLvlRaccord.[Set](LvlId)

                        'Calcul des Angles
                        Dim ptOrigin As XYZ = SourceConnector.Origin
                        ' The rotation aims to leave the source's Z opposite the target's.
                        ' Example: source Z (1,0,0), target Z (0,1,0): dot 0, angle π/2, axis =
                        ' cross = (0,0,1), toRotate = π/2 − π = −π/2. Rotating (1,0,0) by −π/2
                        ' about +Z gives (0,−1,0), opposite to the target.
                        Dim sourceBasisZ As Autodesk.Revit.DB.XYZ = SourceConnector.CoordinateSystem.BasisZ
                        Dim targetBasisZ As Autodesk.Revit.DB.XYZ = TargetConnector.CoordinateSystem.BasisZ

                        'calcul l'axe de rotation à partir des vecteurs Z des connecteurs
                        Dim rotationAxis As XYZ = sourceBasisZ.CrossProduct(targetBasisZ).Normalize()

                        ' The dot product is rounded to 8 decimals so that float noise such as
                        ' 1.0000000002 cannot push Acos outside [-1,1] and return NaN.
                        Dim rotationAngle As Double = Math.Acos(Math.Round(sourceBasisZ.DotProduct(targetBasisZ), 8))

                        Dim AngleDegree As Double = CsConvertUnitUtils.ConvertRadianToDegrees(rotationAngle)

                        Dim ZAxis As XYZ = rotationAxis
                        Dim performRotation As Boolean = True
                        Dim toRotate As Double = rotationAngle - (CsConvertUnitUtils.ConvertDegreeToRadian(180.0))
                        ' For parallel vectors the cross product is zero and gives no usable axis,
                        ' so the source's BasisX (perpendicular to its Z) is used. If Z already
                        ' points opposite, the angle is π and toRotate is 0, so no rotation is
                        ' done. If both point the same way, the angle is 0 and a half turn is
                        ' applied.
                        If CsGeometrieUtils.IsParallel(sourceBasisZ, targetBasisZ) Then
                            'les axes des 2 connecteurs sont parallèles, un axe de rotation par défaut est donc choisi:
                            ZAxis = SourceConnector.CoordinateSystem.BasisX
                            'si l'angle de rotation nécessaire est null, on inhibe la rotation:
                            If CsGeometrieUtils.IsZero(toRotate, 0.001) Then
                                performRotation = False
                            ElseIf toRotate = -Math.PI Then
                                'si l'angle de rotation nécessaire est PI on mets toRotate à 180 degree:
                                toRotate = Math.PI
                            End If
                        End If

                        If performRotation Then
                            ' The axis line passes through the connector origin, so the rotation
                            ' turns the element about its own connector without moving that point.
                            Dim rotLine As Line = Line.CreateBound(ptOrigin, (ptOrigin + ZAxis))
                            ElementTransformUtils.RotateElement(doc, SourceElement.Id, rotLine, toRotate)
                        End If


                        Dim paramName As String = String.Empty
                        Dim diamètre As Double

                        'Valide que les diamètres sont bien identiques pour les parties connectés

                        If Not SourceConnector.Radius = TargetConnector.Radius Then

                            ' Resize errors are only shown to the user. They do not leave the
                            ' outer Try, so the rotation, move and connection still go ahead.
                            Try

                                SourceConnector.GetMEPConnectorInfo()
                                Dim ParameterDiam As Autodesk.Revit.DB.Parameter =
                                    GetAssociatedParameter(doc, Fis, SourceConnector)

                                paramName = ParameterDiam.Definition.Name
                                diamètre = UnitsExtensionMethods.FeetToMilimeter(ParameterDiam.AsDouble)

                                ' A read-only parameter is left unchanged, and the element is
                                ' still moved and connected at its current size.
                                If ParameterDiam.IsReadOnly Then
                                    If fittingPartType = PartType.Tee Then
                                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, "les diamètres des raccords de Type " & fittingPartType.ToString & " sont en lecteure seule !." & vbCrLf & "Préferez les raccords de type Union." & vbCrLf & vbCrLf & "Le raccord sera déplacé et connecté, mais pas raccordé au bon diamètre !.")
                                    Else
                                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, "le diamètre " + paramName + " est en lecture seule !.")
                                    End If
                                Else


                                    ParameterDiam.[Set](TargetConnector.Radius * 2)
                                End If

                            Catch ex As Autodesk.Revit.Exceptions.ArgumentOutOfRangeException
                                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                            Catch ex As Autodesk.Revit.Exceptions.InvalidOperationException
                                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                            Catch e As Exception
                                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, e.Message)
                            End Try

                        End If


                        ' Regeneration makes SourceConnector.Origin reflect the rotation and new diameter.
                        ' Without it the move below would be computed from the connector's old
                        ' position.
                        doc.Regenerate()



                        ' Taken after regeneration, this vector carries the source connector
                        ' exactly onto the target connector's origin when the whole element is
                        ' moved.
                        Dim ptDelta As XYZ = TargetConnector.Origin - SourceConnector.Origin
                        ElementTransformUtils.MoveElement(doc, SourceElement.Id, ptDelta)

                        If Connect Then SourceConnector.ConnectTo(TargetConnector)
                        docTrans.Commit()
                    Catch e As Exception
                        docTrans.RollBack()
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, e.Message)
                        Return Result.Failed
                    End Try
                End Using
            End If

            Return Result.Succeeded

        Catch e As Exception
            Message = e.ToString()
            Return Result.Failed
        End Try

    End Function

End Class


''' <summary>
''' Manual transaction mode means Execute must open its own Transaction before any model change.
''' </summary>
<Autodesk.Revit.Attributes.Transaction(Autodesk.Revit.Attributes.TransactionMode.Manual)>
<Autodesk.Revit.Attributes.Regeneration(Autodesk.Revit.Attributes.RegenerationOption.Manual)>
<Autodesk.Revit.Attributes.Journaling(Autodesk.Revit.Attributes.JournalingMode.NoCommandData)>
Public Class CmdPlaceUnionDuct
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    ''' <summary>
    ''' Rebuilds the picked duct as two half ducts at the world origin and joins their facing ends
    ''' with a union. It groups the three elements, deletes the original, moves the group back to
    ''' the original start point, ungroups it and reconnects the outer ends to whatever the original
    ''' duct was connected to.
    ''' </summary>
    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim uiApp As UIApplication = commandData.Application
        ' current document
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim Application As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
        Dim Document As Document = uiDoc.Document
        Dim uiSelection As Autodesk.Revit.UI.Selection.Selection = uiDoc.Selection

        Dim refcurve As Autodesk.Revit.DB.Reference
        Dim MyDuct As Mechanical.Duct

        Try
            refcurve = uiDoc.Selection.PickObject(Autodesk.Revit.UI.Selection.ObjectType.Element, "Sélectionnez une Gaine")
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        ' TryCast returns Nothing for any non-duct pick, and that case returns Failed with a
        ' message.
        MyDuct = TryCast(Document.GetElement(refcurve.ElementId), Mechanical.Duct)
        If MyDuct Is Nothing Then
            message = "L'élément sélectionné n'est pas une gaine !."
            Return Result.Failed
        End If

        Dim ductCurve As Curve = TryCast(MyDuct.Location, LocationCurve).Curve

        Dim ptBase As New XYZ(0, 0, 0)
        ' With ptBase at the origin, each point is the duct's direction vector scaled. Example: a
        ' duct from (3,0,0) to (13,0,0) gives Ptdeplacement (10,0,0), ptMileu (5,0,0), pt1
        ' (5.005,0,0) and Vect (3,0,0). The new ducts span 0–5 and 5.005–10, and the move puts
        ' them back at 3–13.
        Dim Ptdeplacement As XYZ = ptBase + (ductCurve.GetEndPoint(1) - ductCurve.GetEndPoint(0))
        Dim ptMileu As XYZ = ptBase + (Ptdeplacement / 2)
        ' Scaling by 1.001 leaves a small gap along the axis between the two new ducts, so their
        ' inner ends are distinct points for the union to join.
        Dim pt1 As XYZ = ptMileu.Multiply(1.001)
        Dim Vect As XYZ = (ductCurve.GetEndPoint(0) - ptBase)

        ' The system type, duct type and reference level of the original are reused so that the
        ' replacement ducts match it.
        Dim SylstemType As New ElementId(MyDuct.MEPSystem.GetTypeId.IntegerValue())
        Dim ductTypeId As New ElementId(MyDuct.DuctType.Id.IntegerValue())
        Dim levelId As New ElementId(MyDuct.ReferenceLevel.Id.IntegerValue())

        Dim Connector1 As Connector = Nothing
        Dim Connector2 As Connector = Nothing


        ' Collects up to two neighbour connectors, one per connected end. The first connected end
        ' found fills Connector1, and any later one fills Connector2.
        Dim connectors As ConnectorSet = MyDuct.ConnectorManager.Connectors
        Dim ci As ConnectorSetIterator = connectors.ForwardIterator

        While ci.MoveNext()
            Dim ductConnector As Connector = TryCast(ci.Current, Connector)
            If ductConnector.IsConnected Then

                If Connector1 Is Nothing Then
                    Connector1 = CsConnectorUtils.GetIsConnectedAt(ductConnector)
                Else
                    Connector2 = CsConnectorUtils.GetIsConnectedAt(ductConnector)
                End If
            End If
        End While

        Using trans As New Transaction(commandData.Application.ActiveUIDocument.Document, "Place Union")

            Try
                trans.Start("Place Union")

                Dim DuctCreated As Duct = Duct.Create(Document, SylstemType, ductTypeId, levelId, ptBase, ptMileu)
                Dim DuctCreated2 As Duct = Duct.Create(Document, SylstemType, ductTypeId, levelId, pt1, Ptdeplacement)

                'get nominal diameter and apply same value to new duct, to avoid discrepency

                If MyDuct.Parameter(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM) IsNot Nothing Then
                ' Copied as the display string, so the new ducts take the same nominal value the
                ' original shows.
                DuctCreated.Parameter(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM).SetValueString(
                    MyDuct.Parameter(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM).AsValueString)

                DuctCreated2.Parameter(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM).SetValueString(
                    MyDuct.Parameter(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM).AsValueString)
                Else
                    ' When the original has no diameter parameter, it is treated as rectangular
                    ' and its width and height are copied as raw doubles.
                    For Each bip As BuiltInParameter In {BuiltInParameter.RBS_CURVE_WIDTH_PARAM, BuiltInParameter.RBS_CURVE_HEIGHT_PARAM}
                        DuctCreated.Parameter(bip).Set(MyDuct.Parameter(bip).AsDouble)
                        DuctCreated2.Parameter(bip).Set(MyDuct.Parameter(bip).AsDouble)
                    Next
                End If


                Dim conn1 As Connector = Nothing
                Dim conn2 As Connector = Nothing

                ' Finds the inner end of each new duct: ptMileu on the first and pt1 on the
                ' second. These are the two connectors the union joins.
                For Each VarConnect As Connector In DuctCreated.ConnectorManager.Connectors
                    If VarConnect.Origin.IsAlmostEqualTo(ptMileu) Then
                        conn1 = VarConnect
                        Exit For
                    End If
                Next

                For Each VarConnect As Connector In DuctCreated2.ConnectorManager.Connectors
                    If VarConnect.Origin.IsAlmostEqualTo(pt1) Then
                        conn2 = VarConnect
                        Exit For
                    End If
                Next

                ' Creates the union fitting between the two inner ends. It takes the duct size set
                ' just above, which is why sizing happens first.
                Dim union As FamilyInstance = Document.Create.NewUnionFitting(conn1, conn2)

                Dim idColl As ICollection(Of ElementId) = New List(Of ElementId)

                idColl.Add(DuctCreated.Id)
                idColl.Add(union.Id)
                idColl.Add(DuctCreated2.Id)

                ' Grouping lets one MoveElement carry both ducts and the union together from the
                ' origin to the original position.
                Dim MonGroup As Group = Document.Create.NewGroup(idColl)

                Document.Delete(MyDuct.Id)

                ' Vect is the original start point minus the origin, so after the move the first
                ' new duct begins where the old one began.
                ElementTransformUtils.MoveElement(Document, MonGroup.Id, Vect)

                ' Ungrouping leaves the three moved elements in place as ordinary, independent
                ' elements.
                MonGroup.UngroupMembers()

                ' After the move, an outer end that lands on a saved neighbour connector is
                ' connected to it. Both ducts are tested against both saved connectors, so it does
                ' not matter which neighbour ended up in Connector1 or Connector2.
                For Each VarConnect As Connector In DuctCreated.ConnectorManager.Connectors
                    If Not Connector1 Is Nothing Then
                        If VarConnect.Origin.IsAlmostEqualTo(Connector1.Origin) Then
                            VarConnect.ConnectTo(Connector1)
                        End If
                    End If
                    If Not Connector2 Is Nothing Then
                        If VarConnect.Origin.IsAlmostEqualTo(Connector2.Origin) Then
                            VarConnect.ConnectTo(Connector2)
                        End If
                    End If
                Next

                For Each VarConnect As Connector In DuctCreated2.ConnectorManager.Connectors
                    If Not Connector1 Is Nothing Then
                        If VarConnect.Origin.IsAlmostEqualTo(Connector1.Origin) Then
                            VarConnect.ConnectTo(Connector1)
                        End If
                    End If
                    If Not Connector2 Is Nothing Then
                        If VarConnect.Origin.IsAlmostEqualTo(Connector2.Origin) Then
                            VarConnect.ConnectTo(Connector2)
                        End If
                    End If
                Next
                trans.Commit()
            Catch e As Exception
                ' Rolls back every element created, deleted or moved above, and appends the
                ' exception text to the message returned to Revit.
                trans.RollBack()
                message = message + e.ToString()
                Return Result.Failed
            End Try
        End Using
        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Enables the command only when a document is open and that document is a project, not a
    ''' family document.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable

        If Not applicationData.ActiveUIDocument Is Nothing Then

            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False

        End If
    End Function

End Class
