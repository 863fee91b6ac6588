' Joins two round connectors face to face. The first pick must be a family instance, and the
' second can be a pipe, duct or cable tray fitting or a duct; each pick uses the connector
' GetNearConnector chooses for the clicked point. Inside one transaction the first fitting takes
' the second element's level. It is then rotated so its connector faces the second, resized to the
' second diameter when its parameter is writable, and moved onto the second connector's axis.
' InsertDuct may then join the two connectors with a duct. Esc returns Cancelled, and a rejected
' pick or a transaction error returns Failed.
Imports Autodesk.Revit
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB.Mechanical
Imports Gravity.API.Common
Imports Gravity.API.Common.UnitsExtensionMethods
Imports Gravity.API.RoutingPreference
Imports Gravity.API.RoutingPreference.Tools
''' <summary>
''' Duct command: picks two round connectors, then turns, resizes and moves the first fitting to
''' face the second along its axis, and can place a duct between them. Manual transaction mode means
''' Execute opens and commits its own transaction.
''' </summary>
<Transaction(TransactionMode.Manual)> _
<Regeneration(RegenerationOption.Manual)> _
<Journaling(JournalingMode.UsingCommandData)> _
Public Class CmdAlignTwoDuctFitting
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    ''' <summary>
    ''' Both picks are validated before the transaction starts, so a rejected pick leaves the
    ''' document unchanged.
    ''' </summary>
    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim uiapp As UIApplication = CommandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim doc As Document = uidoc.Document
        'DOCUMENT CHANGES
        Dim Ref As Reference = Nothing
        Dim Pt As XYZ = Nothing
        Dim FirstElt As Element = Nothing
        Dim FirstFitting As FamilyInstance = Nothing
        Dim SecondElt As Element = Nothing
        Dim SecondFitting As FamilyInstance = Nothing
        Dim ConFirst As Connector = Nothing
        Dim ConSecond As Connector = Nothing
        Dim PtSecond As XYZ = Nothing
        ' FirstPartType keeps its default value unless the first element's MEPModel is a
        ' MechanicalFitting. It is read only to word the read-only diameter message.
        Dim FirstPartType As PartType = Nothing
        Dim FirstLevelId As ElementId = Nothing
        Dim SecondLevelId As ElementId = Nothing
        Dim LineAx As Line
        Dim ConnectorDistance As Double

        Try
            Ref = uidoc.Selection.PickObject(ObjectType.Element, New PlaceDuctSelectionFilter(), My.Resources.Cls_SelectFirstFittingNearConnector)
            If Not Ref Is Nothing Then
                ' GlobalPoint is the clicked point on the element. It decides which connector
                ' GetNearConnector returns.
                Pt = Ref.GlobalPoint
                CsGeometrieUtils.PointToString(Pt)
                FirstElt = doc.GetElement(Ref.ElementId)
                ' TryCast gives Nothing for elements that are not family instances, such as a
                ' duct, which rejects them as the first pick.
                FirstFitting = TryCast(FirstElt, FamilyInstance)
                If FirstFitting Is Nothing Then
                    Message = "Le premier élément doit être un raccord !."
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                    Return Result.Failed
                End If

                Dim eFitMEP As MEPModel = FirstFitting.MEPModel
                If TypeOf eFitMEP Is MechanicalFitting Then
                    Dim mf As MechanicalFitting = eFitMEP
                    FirstPartType = mf.PartType
                End If

                ConFirst = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetFisConnectors(FirstFitting), Pt)
                If ConFirst Is Nothing Then
                    Message = "Cet élément ne contient pas de connecteur !."
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                    Return Result.Failed
                Else
                    ' The original level of the first fitting is kept here and later passed to
                    ' InsertDuct for the new duct.
                    FirstLevelId = CsLevelUtility.GetLevelId(FirstFitting)

                    ' Only round connectors are accepted, because the resize and duct steps work
                    ' from Radius.
                    If Not ConFirst.Shape = ConnectorProfileType.Round Then
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, "Le connecteur du raccord doit être du type rond !.")
                        Return Result.Failed
                    End If
                End If
            Else
                Return Result.Failed
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try
        Try
            Ref = uidoc.Selection.PickObject(ObjectType.Element, New PlaceDuctSelectionFilter(), My.Resources.Cls_SelectSecondFittingNearConnector)
            If Not Ref Is Nothing Then
                PtSecond = Ref.GlobalPoint
                CsGeometrieUtils.PointToString(PtSecond)
                SecondElt = doc.GetElement(Ref.ElementId)

                ' The second element is handled by category: fittings take connectors from
                ' GetFisConnectors, while ducts use GetDuctConnectors and their own level.
                Dim eBic As BuiltInCategory = SecondElt.Category.Id.Value
                Select Case eBic
                    Case BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_DuctFitting, BuiltInCategory.OST_CableTrayFitting
                        SecondFitting = TryCast(SecondElt, FamilyInstance)
                        ' Picking the first fitting again is rejected, since it cannot be aligned
                        ' with itself.
                        If FirstFitting.Id.Equals(SecondFitting.Id) Then
                            Message = My.Resources.Cls_ElementMustDifferent
                            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                            Return Result.Failed
                        End If
                        ConSecond = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetFisConnectors(SecondFitting), PtSecond)
                        If ConSecond Is Nothing Then
                            Message = "Cet élément ne contient pas de connecteur !."
                            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                            Return Result.Failed
                        End If

                        Dim eFisMEP As MEPModel = SecondFitting.MEPModel
                        If TypeOf eFisMEP Is MechanicalFitting Then
                            Dim mf As MechanicalFitting = eFisMEP
                            Dim SecondpartType As PartType = mf.PartType
                        End If

                        SecondLevelId = CsLevelUtility.GetLevelId(SecondFitting)
                        If Not ConSecond.Shape = ConnectorProfileType.Round Then
                            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, "Le connecteur du raccord doit être du type rond !.")
                            Return Result.Failed
                        End If
                    Case BuiltInCategory.OST_DuctCurves
                        Dim DuctSecond As Duct = TryCast(SecondElt, Duct)

                        ConSecond = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetDuctConnectors(DuctSecond), PtSecond)
                        If Not ConSecond.Shape = ConnectorProfileType.Round Then
                            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, "Le connecteur du raccord doit être du type rond !.")
                            Return Result.Failed
                        End If
                        SecondLevelId = DuctSecond.LevelId
                        ' A duct without a LevelId takes its level from the start level parameter
                        ' instead.
                        If SecondLevelId.Value = ElementId.InvalidElementId.Value Then
                            SecondLevelId = DuctSecond.get_Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId
                        End If
                End Select
            Else
                Return Result.Failed
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        ' The gap is measured before anything moves, so the same spacing is restored along the
        ' second connector's axis after rotation and resize.
        ConnectorDistance = ConFirst.Origin.DistanceTo(ConSecond.Origin)
        If Not ConFirst Is Nothing Then
            Using T As New Transaction(doc)
                Try
                    Dim TrName = My.Resources.Cls_Trans_CmdAlignTwoPipeFitting_Title
                    T.Start(TrName)

                    ' The first fitting is put on the second element's level before any geometric
                    ' change.
                    Dim FirstLevelParam As Autodesk.Revit.DB.Parameter = FirstFitting.get_Parameter(BuiltInParameter.FAMILY_LEVEL_PARAM)
                    FirstLevelParam.Set(SecondLevelId)

                    Dim XOrig As XYZ = ConFirst.Origin
                    Dim DirX As XYZ = ConFirst.CoordinateSystem.BasisZ
                    Dim DirY As XYZ = ConSecond.CoordinateSystem.BasisZ
                    ' The cross product is perpendicular to both facing directions and serves as
                    ' the rotation axis in the general case. It is zero when they are parallel,
                    ' which the branch below replaces.
                    Dim XNormal As XYZ = DirX.CrossProduct(DirY).Normalize
                    ' Rounding the dot product to 8 decimals keeps values like 1.0000000001 from
                    ' sending Acos outside its domain.
                    Dim AngleBetween As Double = Math.Acos(Math.Round(DirX.DotProduct(DirY), 8))
                    Dim CtAngleDegrees As Double = CsConvertUnitUtils.ConvertRadianToDegrees(AngleBetween)
                    Dim RotationAxis As XYZ = XNormal

                    Dim RotationNeeded As Boolean = True
                    ' Turning DirX by AngleBetween about XNormal brings it onto DirY, and a
                    ' further minus half turn brings it onto minus DirY. For example, with DirX
                    ' (1,0,0) and DirY (0,1,0), AngleBetween is 90 degrees, delta is -90 degrees,
                    ' and DirX ends at (0,-1,0), facing the second connector.
                    Dim delta As Double = AngleBetween - CsConvertUnitUtils.ConvertDegreeToRadian(180)
                    ' For parallel axes the angle is 0 or 180 degrees. At 180 they already face
                    ' each other and delta is near zero, so no rotation happens. At 0, a half turn
                    ' about the connector's BasisX, which is perpendicular to its Z axis, reverses
                    ' it.
                    If CsGeometrieUtils.IsParallel(DirX, DirY) Then
                        RotationAxis = ConFirst.CoordinateSystem.BasisX
                        If CsGeometrieUtils.IsZero(delta, 0.001) Then
                            RotationNeeded = False
                        Else
                            If delta = -Math.PI Then
                                delta = Math.PI
                            End If
                        End If
                    End If

                    If RotationNeeded Then
                        ' The rotation line passes through the first connector's origin, so that
                        ' point stays in place while the fitting turns.
                        LineAx = Autodesk.Revit.DB.Line.CreateBound(XOrig, XOrig + RotationAxis)
                        ElementTransformUtils.RotateElement(doc, FirstElt.Id, LineAx, delta)
                    End If

                    'Ajusteemnt du  diamètre du welded 2 - 3 - 4 - 5 - 6
                    If Not ConFirst.Radius = ConSecond.Radius Then
                        Try
                            Dim cInfo As MEPConnectorInfo = ConFirst.GetMEPConnectorInfo
                            ' GetAssociatedParameter returns the family parameter tied to this
                            ' connector's size, which is the one the resize writes.
                            Dim PDia As Autodesk.Revit.DB.Parameter = CsConnectorUtils.GetAssociatedParameter(doc, FirstFitting, ConFirst)
                            Dim sName As String = PDia.Definition.Name
                            Dim ConSize As Double
                            ConSize = PDia.AsDouble.FeetToMilimeter

                            ' A read-only size parameter only produces a warning, with a specific
                            ' message for tees; the fitting is still rotated and moved.
                            If PDia.IsReadOnly Then
                                If FirstPartType = PartType.Tee Then
                                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, "les diamètres des raccords de Type " & FirstPartType.ToString() & " sont en lecteure seule !." & vbCrLf & "Préferez les raccords de type Union." & vbCrLf & vbCrLf & "Le raccord sera déplacé et connecté, mais pas raccordé au bon diamètre !.")
                                Else
                                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, "le diamètre " & sName & " est en lecture seule !.")
                                End If
                            Else
                                ' Diameter is written as twice the second connector's radius, in
                                ' internal units.
                                PDia.Set(ConSecond.Radius * 2)  ' remplace valeur hard codé 0.164042
                            End If
                        Catch ex As Autodesk.Revit.Exceptions.ArgumentOutOfRangeException
                            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                        Catch ex As Autodesk.Revit.Exceptions.InvalidOperationException
                            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                        Catch ex As Exception
                            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                        End Try

                    End If
                    ' With manual regeneration, ConFirst.Origin would not yet reflect the rotation
                    ' and resize without this call, and the move vector would be wrong.
                    doc.Regenerate()

                    ' The move carries the first connector onto the second connector's axis,
                    ' ConnectorDistance in front of it, so the two face each other and InsertDuct can join
                    ' them. For example, first at (0,0,0), second at (3,0,0) facing +Y, ConnectorDistance 3:
                    ' the move is (3,3,0).
                    Dim NewPt As XYZ = ConFirst.Origin - DirY * ConnectorDistance
                    Dim MoveVector As XYZ = ConSecond.Origin - NewPt
                    ElementTransformUtils.MoveElement(doc, FirstElt.Id, MoveVector)

                    ' InsertDuct runs inside the open transaction, so a duct it creates is
                    ' committed or rolled back together with the moves. Its return value is not
                    ' used.
                    InsertDuct(uiapp, ConFirst, ConSecond, FirstLevelId, FirstFitting)

                    T.Commit()
                Catch ex As Exception
                    ' Any exception undoes the level change, rotation, resize, move and duct
                    ' together.
                    T.RollBack()
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                    Return Result.Failed
                End Try
            End Using
        End If

        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Asks whether to place a duct between the two connectors. Returns Nothing when the user
    ''' does not answer Yes or when the radii differ.
    ''' </summary>
    Private Function InsertDuct(ByVal uiapp As UIApplication, ByVal Con1 As Connector, ByVal Con2 As Connector, ByVal LevelId As ElementId, ByVal Fis As FamilyInstance) As Duct
        ' The duct's type comes from a duct the user picks. If the pick returns Nothing, the type
        ' comes from a dialog based on Fis. Duct.Create attaches the new duct to both connectors.
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim doc As Document = uidoc.Document
        Dim Duct As Duct = Nothing
        Dim Message As String = My.Resources.Cls_PlaceDuctBetweenTwoFittings
        Dim Dlg As New TaskDialog(My.Resources.Cls_TaskDialog_PlaceADuct_Title)

        Dlg.MainContent = Message
        Dlg.MainIcon = TaskDialogIcon.TaskDialogIconNone
        Dlg.CommonButtons = TaskDialogCommonButtons.No Or TaskDialogCommonButtons.Yes
        Dlg.DefaultButton = TaskDialogResult.Yes

        If Dlg.Show() <> TaskDialogResult.Yes Then
            Return Duct
        End If
        ' Radii are compared with a tolerance here, so tiny floating differences left by the
        ' resize still count as equal.
        If CsGeometrieUtils.IsEqual(Con1.Radius, Con2.Radius) Then
            Dim SelDuct As Duct = New CsSelectionDuctUtils(uidoc, "Piquez un endroit sur une gaine, ou press ESC pour sélectionner la gaine dans une liste...").SelectDuct
            If SelDuct Is Nothing Then
                ' The dialog chooses the duct type from the first fitting when the user picks no
                ' duct.
                Dim DuctType As DuctType = CsDuctSelectionUtils.GetDuctTypeWithDialog(uiapp, Fis)
                Duct = Duct.Create(uidoc.Document, DuctType.Id, LevelId, Con1, Con2)
            Else
                Duct = Duct.Create(uidoc.Document, SelDuct.DuctType.Id, LevelId, Con1, Con2)
            End If

        Else
            ' Unequal radii get a warning and no duct, so InsertDuct returns Nothing.
            Dim MessageContent As String = My.Resources.Cls_TaskDialog_ConnectionSameDiameter_Content
            Dim dlg2 As New TaskDialog(My.Resources.Cls_TaskDialog_PlaceADuct_Title)

            dlg2.MainContent = MessageContent
            dlg2.MainIcon = TaskDialogIcon.TaskDialogIconWarning
            dlg2.Show()
        End If
        Return Duct
    End Function

    ''' <summary>
    ''' The command is enabled only when a document is open and it is a project, not a family
    ''' document.
    ''' </summary>
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As Autodesk.Revit.DB.CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If Not applicationData.ActiveUIDocument Is Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If
    End Function
End Class
