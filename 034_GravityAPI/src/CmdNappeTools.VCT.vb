' Revit external command that offsets a first picked pipe onto a second picked pipe, using a tee
' on the first pipe and an elbow on the second, then joins the two fittings. Execute picks both
' pipes and finds the tee and elbow families through the first pipe type's routing preferences.
' CsPipeRollingsCreator computes the offset geometry: the points p0, p00, p01, p1, p10, p11, q0
' and q1, plus angles, diameters and the available space. One transaction then places and orients
' the fittings, trims both pipes to the fitting connectors, checks clearance and fills the
' remaining gaps with new pipe segments. CalculeGeometric must run before AsConditionForContinue
' is read, and CalculRolling runs only after the tee exists because its start angle comes from the
' tee. The helper functions read or write the fittings' "Angle", "d"/"d1"/"d2"/"d3" and "X1".."X3"
' family parameters.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common
Imports Gravity.API.RoutingPreference.Tools

''' <summary>
''' Manual mode means Revit opens no transaction for the command, so Execute starts and commits its
''' own Transaction around every model change.
''' </summary>
<Autodesk.Revit.Attributes.Transaction(Autodesk.Revit.Attributes.TransactionMode.Manual)>
Public Class CmdNappeTools : Implements IExternalCommand, IExternalCommandAvailability

    Private Const _prompt As String = ""

    ''' <summary>
    ''' Décalage sur 2 Tuyaux, le premier sélectionné décaler sur le deuxième sélectionné avec 1 té 90°...
    ''' </summary>
    Public Function Execute(
      commandData As ExternalCommandData,
      ByRef message As String,
      elements As ElementSet) As Result Implements IExternalCommand.Execute


        ' Execute returns Cancelled when the user escapes a pick or picks a non-pipe element. It
        ' returns Failed, with message filled, for each rule violation. It returns Succeeded only
        ' after the transaction commits.
        Dim application As UIApplication
        Dim uiDoc As Autodesk.Revit.UI.UIDocument
        Dim revitapp As Autodesk.Revit.ApplicationServices.Application
        Dim doc As Autodesk.Revit.DB.Document

        application = commandData.Application
        uiDoc = application.ActiveUIDocument
        revitapp = application.Application
        doc = uiDoc.Document

        Dim obj As Object
        Dim DelimiterPoints As String
        Dim DelimiterPoint As XYZ
        '--------------------------------------------------------
        Dim eElement1 As Element
        Dim eElement2 As Element

        Dim Key As String
        Dim tuyau As Plumbing.Pipe
        Dim Tuyau2 As Plumbing.Pipe

        Dim _errMessage As String = String.Empty
        ' Used only when a fitting lacks the X parameters: the offset then needs 1.5 ×
        ' (DiameterFrom + DiameterTo) of space. For example, two 100 mm pipes need 300 mm.
        Dim MultiplierDiameterSpaceForRollPipe As Double = 1.5

        ' Because StartAngle is nonzero, GetStartAngle returns 90 whenever the tee has an Angle
        ' parameter. Only a value of 0 would make it read the tee's own angle.
        Dim StartAngle As Double = 90.0
        Dim AngleInDegree As Double = 90.0

        'references des tuyaux
        Dim refPipe1 As Reference
        Dim refPipe2 As Reference

        Dim RollPipeFamSymb As FamilySymbol = Nothing, TeeFamSymb As FamilySymbol = Nothing

        ' choix du 1er tuyau
        Try
            ' PickObject throws OperationCanceledException when the user presses Esc; the Catch
            ' below turns that into Cancelled.
            refPipe1 = uiDoc.Selection.PickObject(ObjectType.Element, New PipeSelectionFilter(),
                                "Sélectionnez le premier tuyau...")

            If refPipe1 Is Nothing Then Return Result.Cancelled

            DelimiterPoints = CsGeometrieUtils.PointToString(refPipe1.GlobalPoint, UnitDisplayType.Internal)

            eElement1 = doc.GetElement(refPipe1.ElementId)

            ' The category Id is compared with the enum's integer value, which repeats the
            ' selection filter's pipe check before the cast.
            If eElement1.Category.Id.Value <> BuiltInCategory.OST_PipeCurves Then
                Return Result.Cancelled
            Else
                tuyau = CType(eElement1, Plumbing.Pipe)
            End If

        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        ' choix du 2e tuyau
        Try
            refPipe2 = uiDoc.Selection.PickObject(ObjectType.Element, New PipeSelectionFilter(),
                                "Sélectionnez le second tuyau...")
            If refPipe2 Is Nothing Then Return Result.Cancelled

            DelimiterPoints = CsGeometrieUtils.PointToString(refPipe2.GlobalPoint, UnitDisplayType.Internal)

            eElement2 = doc.GetElement(refPipe2.ElementId)

            If eElement2.Category.Id.Value <> BuiltInCategory.OST_PipeCurves Then Return Result.Cancelled
            Tuyau2 = CType(eElement2, Plumbing.Pipe)

            ' Picking the same pipe twice is rejected, because the offset needs two distinct pipes
            ' to run between.
            If tuyau.Id.IntegerValue = Tuyau2.Id.IntegerValue Then
                message = "Décalage sur 2 Tuyaux, le premier sélectionné décaler sur le deuxième sélectionné avec 1 té 90°..." &
                    vbCrLf & "Le second tuyau ne doit pas être le même que le premier !..."
                Return Result.Failed
            End If

        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try


        '1-Select Type Fitting - Retrieves all the standard Tees with corresponding System types assign to pipe -
        Key = String.Empty
        TeeFamSymb = Nothing

        'V1 ==== CS.33058
        Dim _lst = PipePreferencesUtils.GetPipeTeeInGroupType(doc, tuyau.PipeType, RoutingPreferenceRuleGroupType.Junctions, CanBeUsedFor.Rolling)

        If _lst.Count > 0 Then
            Key = _lst.Item(0).Key
        Else
            message = "Décalage sur 2 Tuyaux, le premier sélectionné décaler sur le deuxième sélectionné avec 1 té 90°..." &
               vbCrLf & "Ne trouve pas de Té approprié pour ce type de tuyau..." & vbCrLf &
               "Charger dans ce document un Té approprié pour ce type de tuyau, et placez le dans les préférences de routage ..."
            Return Result.Failed
        End If

        ' Takes the first pipe-fitting FamilySymbol whose family name contains Key. If none
        ' matches, TeeFamSymb stays Nothing and the IsActive call inside the transaction throws;
        ' the Catch then rolls back and shows the error.
        TeeFamSymb = (From e As FamilySymbol In New FilteredElementCollector(doc).
                                    OfClass(GetType(FamilySymbol)).
                                    OfCategory(BuiltInCategory.OST_PipeFitting)
                          Where e.Family.Name.Contains(Key)).FirstOrDefault

        ' parameters du décalage
        ' -------
        Dim pipes As New CsPipeRollingsCreator(tuyau, Tuyau2,
                                               CsRollingEnumerators.TypeRolling.PipeRolling,
                                               CsRollingEnumerators.RollingTypeElement.FittingComingBack)

        ' The raw pick locations, in internal units, are handed to the creator before any geometry
        ' is computed.
        pipes.Picked_1 = refPipe1.GlobalPoint
        pipes.Picked_2 = refPipe2.GlobalPoint

        'Méthode locale self modifications
        pipes.MustControl = CsRollingEnumerators.MustControl.Standard

        ' CalculeGeometric fills the creator's points and AsConditionForContinue. When the check
        ' is false, the creator's Message is appended to the command's standard heading.
        pipes.CalculeGeometric()

        If Not pipes.AsConditionForContinue Then
            message = "Décalage sur 2 Tuyaux, le premier sélectionné décaler sur le deuxième sélectionné avec 1 té 90°..." & vbCrLf &
                pipes.Message
            Return Result.Failed
        End If


        ' Level1 later hosts both fittings and every new pipe segment. Its ProjectElevation is
        ' also subtracted from the Z of the fitting placement points.
        Dim idNiveau1 As ElementId = CsGeometrieUtils.GetPipeLevelId(tuyau)
        Dim idNiveau2 As ElementId = CsGeometrieUtils.GetPipeLevelId(Tuyau2)

        Dim Level1 As Level = TryCast(tuyau.Document.GetElement(idNiveau1), Level)
        Dim Level2 As Level = TryCast(tuyau.Document.GetElement(idNiveau2), Level)

        Dim deltaH1 = CsConvertUnitUtils.ConvertValueFromInternalUnits(Level1.Elevation, UnitDisplayType.ToMm)
        Dim deltaH2 = CsConvertUnitUtils.ConvertValueFromInternalUnits(Level2.Elevation, UnitDisplayType.ToMm)

        Dim TuyauDepartEl As Double = tuyau.LevelOffset
        Dim TuyauArriveeEl As Double = Tuyau2.LevelOffset
        Dim DtuyauDepartEl = CsConvertUnitUtils.ConvertValueFromInternalUnits(tuyau.LevelOffset, UnitDisplayType.ToMm)
        Dim DtuyauArriveeEl = CsConvertUnitUtils.ConvertValueFromInternalUnits(Tuyau2.LevelOffset, UnitDisplayType.ToMm)

        Dim RefLevelStart = tuyau.ReferenceLevel
        Dim RefLevelEnd = Tuyau2.ReferenceLevel

        ' Any exception rolls back everything done inside this transaction. The early Return
        ' Failed paths leave it uncommitted, and disposing a started transaction at End Using
        ' rolls those partial changes back too.
        Using trans As New Transaction(doc)
            Try
                trans.Start("Nappe Tools")

                Dim TrsfoOfStartPipe As Transform = Transform.Identity
                Dim headBlockTrsfo As Transform = Transform.Identity
                Dim FlagTrsfo As Integer = 0
                Dim OriginalPointEnd As XYZ
                Dim ConArr As Connector
                Dim ConDep As Connector

                ConArr = pipes.StartPipeConnectedTo
                If ConArr IsNot Nothing Then
                    Dim debut As Connector = CsConnectorUtils.GetIsConnectedAt(ConArr)
                End If

                ' The first pipe's end is released from its neighbour so the pipe can be shortened
                ' onto the tee. Step 6 further down bridges the tee back to that same connector
                ' with a new pipe.
                ConDep = pipes.EndPipeConnectedTo
                If ConDep IsNot Nothing Then
                    Dim linkedConnector As Connector = CsConnectorUtils.GetIsConnectedAt(ConDep)
                    If linkedConnector IsNot Nothing Then
                        ConDep.DisconnectFrom(linkedConnector)
                    End If
                End If

                Dim pipes2 As CsPipeRollingsCreator = pipes

                ' Make the tee:
                If Not TeeFamSymb.IsActive Then
                    TeeFamSymb.Activate()
                    doc.Regenerate()
                End If
                ' The tee is created at the origin on Level1, then moved to q0 and reoriented by
                ' the transform below.
                Dim ftee As FamilyInstance = doc.Create.NewFamilyInstance(XYZ.Zero, TeeFamSymb, Level1, Autodesk.Revit.DB.Structure.StructuralType.NonStructural)

                doc.Regenerate()

                ' CalculRolling takes the tee's start angle (90 here) and AngleInDegree to produce
                ' Angle_1, Angle_2 and the q points used for placement.
                pipes.CalculRolling(GetStartAngle(ftee, StartAngle), AngleInDegree)

                ' For the FittingComingBack rules, Angle_1 becomes the tee's Angle, DiameterFrom
                ' goes to the run sizes and DiameterTo to the remaining size.
                If Not SetAngleAndDiameter(ftee, pipes2.Angle_1, pipes2.DiameterFrom, pipes2.DiameterTo, CsRollingEnumerators.RollingTypeElement.FittingComingBack, _errMessage) Then
                    message = "Décalage sur 2 Tuyaux, le premier sélectionné décaler sur le deuxième sélectionné avec 1 té 90°..." & vbCrLf &
                        _errMessage
                    Return Result.Failed
                End If

                ' Z is reduced by Level1's ProjectElevation because the instance was created on
                ' Level1.
                Dim movement As New XYZ(pipes2.q0.X, pipes2.q0.Y, pipes2.q0.Z - Level1.ProjectElevation)
                ElementTransformUtils.MoveElement(doc, ftee.Id, movement)
                Dim loc = ftee.Location
                ' X runs from p0 to q0 along the first pipe. Y is normal to the plane through p0,
                ' q0 and q1, and Z = Y × X lies in that plane perpendicular to X. The tee receives
                ' Z as its BasisY and Y as its BasisZ. None of these vectors is normalized here.
                Dim VectorOfX As XYZ = pipes2.q0 - pipes2.p0
                Dim VectorOfY As XYZ = VectorOfX.CrossProduct(pipes2.p0 - pipes2.q1)
                Dim VectorOfZ As XYZ = VectorOfY.CrossProduct(VectorOfX)

                headBlockTrsfo.BasisX = VectorOfX
                headBlockTrsfo.BasisY = VectorOfZ
                headBlockTrsfo.BasisZ = VectorOfY
                headBlockTrsfo.Origin = pipes.q0

                'def of  new point of end of tuyau to reconnector with tee

                CsTransformUtils.SetTransform(doc, ftee, headBlockTrsfo)

                ' The tee connector nearest p0 is the one facing back along the first pipe; its
                ' origin becomes the pipe's new end.
                Dim connectorClosest As Connector = CsConnectorUtils.GetConnectorClosestTo(ftee, pipes2.p0)

                Dim Vector_T1 As XYZ = connectorClosest.Origin - pipes2.p0
                Dim Vector_T As XYZ = pipes2.p01 - pipes2.p00

                ' pT sits 2 mm from p00 toward p01. Unless the tee connector lies ahead of p0
                ' toward p01, the tee is taken to fall past the pipe end.
                Dim l As Double = CsConvertUnitUtils.ConvertValueToInternalUnits(2, UnitDisplayType.ToMm)
                Dim pT As XYZ = pipes2.p00 + l * Vector_T.Normalize


                If Not CsGeometrieUtils.IsSameDirection(Vector_T1, pipes2.p01 - pT) Then
                    TaskDialog.Show(My.Resources.Resources.Com_MsgErrorTitle, "Pas assez d'espace pour décalager : Position du té va au-delà de l'extremité du Tuyau !...")
                    Return Result.Failed
                End If

                ' InversePipe decides which end of the rebuilt line is the tee connector. Either
                ' way, the first pipe then spans exactly from p0 to that connector.
                If pipes2.InversePipe = True Then
                    TryCast(tuyau.Location, LocationCurve).Curve = Line.CreateBound(connectorClosest.Origin, pipes2.p0)
                Else
                    TryCast(tuyau.Location, LocationCurve).Curve = Line.CreateBound(pipes2.p0, connectorClosest.Origin)
                End If

                ' Joins the first pipe's connector lying at that point to the matching tee
                ' connector.
                CsConnectorUtils.Connect(connectorClosest.Origin, eElement1, ftee)

                ' The elbow lookup works like the tee lookup: the first routing-preference entry
                ' gives a Key, which overwrites the tee's Key.
                Dim elbows = PipePreferencesUtils.GetPipeElbowsInGroupType(doc, tuyau.PipeType, RoutingPreferenceRuleGroupType.Elbows, CanBeUsedFor.Rolling)

                If elbows.Count > 0 Then
                    Key = elbows.Item(0).Key
                Else
                    message = "Décalage sur 2 Tuyaux, le premier sélectionné décaler sur le deuxième sélectionné avec 1 té 90°..." & vbCrLf &
                        "Ne trouve pas de coude approprié pour ce type de tuyau..." &
                    vbCrLf & "Charger dans ce document un coude approprié pour ce type de tuyau, et placez le dans les préférences de routage ..."
                    Return Result.Failed
                End If

                'Get the family of the fitting type
                RollPipeFamSymb = (From el As FamilySymbol In New FilteredElementCollector(doc).
                                    OfClass(GetType(FamilySymbol)).
                                    OfCategory(BuiltInCategory.OST_PipeFitting)
                          Where el.Family.Name.Contains(Key)).FirstOrDefault


                ' Make the led in elbow:
                Dim movement2 As New XYZ(pipes2.q1.X, pipes2.q1.Y, pipes2.q1.Z - Level1.ProjectElevation)
                ' Same activation rule as for the tee: NewFamilyInstance cannot place an inactive
                ' symbol.
                If Not RollPipeFamSymb.IsActive Then
                    RollPipeFamSymb.Activate()
                    doc.Regenerate()
                End If
                ' The elbow is placed directly at q1, with Z made relative to Level1 as for the
                ' tee.
                Dim fboden As FamilyInstance = doc.Create.NewFamilyInstance(movement2, RollPipeFamSymb, Level1, Autodesk.Revit.DB.Structure.StructuralType.NonStructural)

                doc.Regenerate()


                ' FollowPipe writes DiameterTo to both "d" and "d1", so both elbow ends take the
                ' second pipe's size.
                If Not SetAngleAndDiameter(fboden, pipes2.Angle_2, pipes2.DiameterTo, pipes2.DiameterTo, CsRollingEnumerators.RollingTypeElement.FollowPipe, _errMessage) Then
                    message = "Décalage sur 2 Tuyaux, le premier sélectionné décaler sur le deuxième sélectionné avec 1 té 90°..." & vbCrLf &
                    _errMessage
                    Return Result.Failed
                End If

                Dim loc2 = fboden.Location
                Dim VectorY1 = pipes2.p11 - pipes2.p10
                Dim planeZ As XYZ = pipes2.q0 - pipes2.p11
                Dim vrZ As XYZ = VectorY1.CrossProduct(planeZ)
                Dim vrZn As XYZ = vrZ.Normalize

                'Construire une nouvelle base X avec le vecteur unitaire
                VectorOfX = pipes2.q1 - pipes2.q0
                ' Construire les base Y,Z a partir deTUYAU_START, H
                Dim plane As XYZ = pipes2.p1 - pipes2.q0
                ' Z = X × (p1 − q0) is normal to the plane through q0, q1 and p1, and Y = Z × X
                ' completes the frame inside that plane. The origin stays at q0, as in the tee's
                ' frame.
                VectorOfZ = VectorOfX.CrossProduct(plane)
                VectorOfY = VectorOfZ.CrossProduct(VectorOfX)

                headBlockTrsfo.BasisX = VectorOfX
                headBlockTrsfo.BasisY = VectorOfY
                headBlockTrsfo.BasisZ = VectorOfZ
                headBlockTrsfo.Origin = pipes.q0

                FlagTrsfo = 0
                CsTransformUtils.SetTransform(doc, fboden, FlagTrsfo, headBlockTrsfo)

                FlagTrsfo = 1
                CsTransformUtils.SetTransform(doc, fboden, FlagTrsfo, headBlockTrsfo)

                FlagTrsfo = 2
                ' The elbow connector nearest p1 faces the second pipe. That pipe is then rebuilt
                ' from p1 to this connector and joined to the elbow.
                Dim connectorClosest2 As Connector = CsConnectorUtils.GetConnectorClosestTo(fboden, pipes.p1)
                Dim D_P1 As Double = 0
                CsGeometrieUtils.IsCollinear(connectorClosest2.CoordinateSystem.BasisZ, pipes2.p1 - pipes2.q1, D_P1)

                TryCast(Tuyau2.Location, LocationCurve).Curve = Line.CreateBound(pipes2.p1, connectorClosest2.Origin)
                CsConnectorUtils.Connect(connectorClosest2.Origin, eElement2, fboden)

                ' When both fittings expose X parameters, the required space is tee X2 + elbow X1
                ' + 5 mm. For example, X2 = 60 mm and X1 = 45 mm require 110 mm, so a
                ' SpaceOfRolling below that fails. Otherwise the diameter rule applies. And
                ' evaluates both lookups.
                If AsParameter_X(ftee, CsRollingEnumerators.RollingTypeElement.FittingComingBack) _
                    And AsParameter_X(fboden, CsRollingEnumerators.RollingTypeElement.FollowPipe) Then

                    Dim X1 = GetParameter_X(ftee, CsRollingEnumerators.RollingTypeElement.FittingComingBack)
                    Dim X2 = GetParameter_X(fboden, CsRollingEnumerators.RollingTypeElement.FollowPipe)
                    Dim _Dist = X1 + X2 + CsConvertUnitUtils.ConvertValueToInternalUnits(5, UnitDisplayType.ToMm)

                    If pipes2.SpaceOfRolling < _Dist Then
                        message = "Décalage sur 2 Tuyaux, le premier sélectionné décaler sur le deuxième sélectionné avec 1 té 90°..." & vbCrLf &
                    "Pas assez d'espace pour décaler : Espace du décalage !..."
                        Return Result.Failed
                    End If
                ElseIf pipes2.DiameterFrom * MultiplierDiameterSpaceForRollPipe + pipes2.DiameterTo * MultiplierDiameterSpaceForRollPipe > pipes2.SpaceOfRolling Then
                    message = "Décalage sur 2 Tuyaux, le premier sélectionné décaler sur le deuxième sélectionné avec 1 té 90°..." & vbCrLf &
                    "Pas assez d'espace pour décalager : Espace du décalage !..."
                    Return Result.Failed
                End If

                '6 === Traitement du trou situé  au JustParam depart 
                If pipes.EndPipeConnectedTo IsNot Nothing Then

                    ' The first pipe's former neighbour is reattached through a new pipe segment.
                    ' That segment runs from the tee connector nearest the neighbour, uses the
                    ' first pipe's type on Level1 and is sized to DiameterFrom.
                    Dim EndCon As Connector = pipes.EndPipeConnectedTo
                    Dim ConnectorEClosest3 As Connector = CsConnectorUtils.GetConnectorClosestTo(ftee, EndCon.Origin)

                    Dim pt22 As String = CsGeometrieUtils.PointToString(EndCon.Origin, UnitDisplayType.ToMm)
                    Dim pt32 As String = CsGeometrieUtils.PointToString(ConnectorEClosest3.Origin, UnitDisplayType.ToMm)
                    Dim TubeTrou As Element = Plumbing.Pipe.Create(doc, tuyau.PipeType.Id, idNiveau1, ConnectorEClosest3, EndCon)
                    Dim param As Autodesk.Revit.DB.Parameter = TubeTrou.Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM)
                    param.Set(pipes.DiameterFrom)

                Else
                    'V2.====================================================================
                    Dim ConnectorEClosest3 As Connector = CsConnectorUtils.GetConnectorClosestTo(ftee, pipes.p01)
                    ' With no former neighbour, a segment from the tee to p01 is created only if
                    ' it is at least 1 mm long and points from the tee toward p01 along p00→p01. A
                    ' connector 0.5 mm from p01, or one lying past it, gets no segment.
                    Dim _dist = CsConvertUnitUtils.ConvertValueToInternalUnits(1, UnitDisplayType.ToMm)
                    If ConnectorEClosest3.Origin.DistanceTo(pipes.p01) >= _dist _
                    AndAlso CsGeometrieUtils.IsSameDirection(pipes.p01 - pipes.p00, pipes.p01 - ConnectorEClosest3.Origin) = True Then
                        Dim TubeTrou As Element = Plumbing.Pipe.Create(doc, tuyau.PipeType.Id, idNiveau1, ConnectorEClosest3, pipes.p01)
                        Dim param As Autodesk.Revit.DB.Parameter = TubeTrou.Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM)
                        param.Set(pipes.DiameterFrom)
                    End If
                    '==================================================================
                End If


                ' The start connector is reconnected only when it lost its link but still
                ' coincides with the element it was joined to before.
                If pipes.StartPipeConnector.IsConnected = False _
                And pipes.StartPipeConnectedTo IsNot Nothing AndAlso
                CsGeometrieUtils.IsEqual(pipes.StartPipeConnector.Origin, pipes.StartPipeConnectedTo.Origin) Then
                    pipes.StartPipeConnector.ConnectTo(pipes.StartPipeConnectedTo)
                End If


                ' The tee connector nearest q1 and the elbow connector nearest q0 are the two ends
                ' of the offset leg. If they coincide they are connected directly; otherwise a
                ' DiameterTo pipe fills the gap.
                Dim connectorClosest5 As Connector = CsConnectorUtils.GetConnectorClosestTo(ftee, pipes.q1)
                Dim connectorClosest6 As Connector = CsConnectorUtils.GetConnectorClosestTo(fboden, pipes.q0)

                If CsGeometrieUtils.IsEqual(connectorClosest5.Origin, connectorClosest6.Origin) Then
                    connectorClosest5.ConnectTo(connectorClosest6)
                Else
                    Dim TubeTrou As Element = Plumbing.Pipe.Create(doc, tuyau.PipeType.Id, idNiveau1, connectorClosest5, connectorClosest6)
                    Dim param As Autodesk.Revit.DB.Parameter = TubeTrou.Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM)
                    param.Set(pipes.DiameterTo)
                End If

                pipes2 = Nothing
                trans.Commit()

            Catch ex As Exception
                ' The rollback undoes every change made since Start before the error text is
                ' shown.
                trans.RollBack()
                TaskDialog.Show(My.Resources.Resources.Com_MsgErrorTitle, ex.Message)
                Return Result.Failed
            End Try
        End Using

        Return Result.Succeeded

    End Function

    ''' <summary>
    ''' The command is enabled only when a document is open in the UI and it is a project rather
    ''' than a family. selectedCategories plays no part.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        Return (applicationData.ActiveUIDocument IsNot Nothing) AndAlso Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
    End Function

    ''' <summary>
    ''' Returns 90 when the tee has no Angle parameter and the caller's angle when that angle is
    ''' nonzero. Only for 0 does it return the tee's current Angle as its raw AsDouble value.
    ''' </summary>
    Private Function GetStartAngle(fis As FamilyInstance, StartAngle As Double) As Double
        Dim param As Autodesk.Revit.DB.Parameter = fis.LookupParameter("Angle")
        If param Is Nothing Then Return 90.0
        If StartAngle = 0 Then Return param.AsDouble Else Return StartAngle
    End Function

    ''' <summary>
    ''' The angle arrives in degrees and is stored in radians: 90 becomes π/2 ≈ 1.5708. A read-only
    ''' or missing Angle is skipped, and each missing diameter parameter is skipped silently. The
    ''' function reaches its single Return True unless a Set throws.
    ''' </summary>
    Private Function SetAngleAndDiameter(fis As FamilyInstance, AngleInDegree As Double, d1 As Double, d2 As Double, RollingType As CsRollingEnumerators.RollingTypeElement, ByRef ErrorMessage As String) As Boolean
        With fis
            Dim param As Autodesk.Revit.DB.Parameter = .LookupParameter("Angle")
            If param IsNot Nothing AndAlso Not param.IsReadOnly Then
                .LookupParameter("Angle").Set(AngleInDegree * Math.PI / 180.0)
            End If

            ' FollowPipe writes d1 to both "d" and "d1", and d2 is not used on this path.
            Select Case RollingType
                Case CsRollingEnumerators.RollingTypeElement.FollowPipe
                    'si la famille contient d et d1 === Cas ou on decale avec une reduction directe
                    If .LookupParameter("d") IsNot Nothing Then
                        .LookupParameter("d").Set(d1)
                    End If

                    If .LookupParameter("d1") IsNot Nothing Then
                        .LookupParameter("d1").Set(d1)
                    End If

                ' A tee with "d" takes d1 there and d2 in "d1". Without "d", "d1" and "d3" share
                ' d1 while "d2" takes d2.
                Case CsRollingEnumerators.RollingTypeElement.FittingComingBack

                    If .LookupParameter("d") IsNot Nothing Then
                        .LookupParameter("d").Set(d1)
                        If .LookupParameter("d1") IsNot Nothing Then
                            .LookupParameter("d1").Set(d2)
                        End If
                    Else

                        If .LookupParameter("d1") IsNot Nothing Then
                            .LookupParameter("d1").Set(d1)
                        End If

                        If .LookupParameter("d2") IsNot Nothing Then
                            .LookupParameter("d2").Set(d2)
                        End If
                        If .LookupParameter("d3") IsNot Nothing Then
                            .LookupParameter("d3").Set(d1)
                        End If

                    End If

            End Select
        End With
        Return True
    End Function

    ''' <summary>
    ''' FollowPipe needs X1 and X2, and FittingComingBack needs X1, X2 and X3. Any other rolling
    ''' type gives False.
    ''' </summary>
    Private Function AsParameter_X(fis As FamilyInstance, RollingType As CsRollingEnumerators.RollingTypeElement) As Boolean
        Select Case RollingType
            Case CsRollingEnumerators.RollingTypeElement.FollowPipe
                Return (fis.LookupParameter("X1") IsNot Nothing) And
                       (fis.LookupParameter("X2") IsNot Nothing)

            Case CsRollingEnumerators.RollingTypeElement.FittingComingBack
                Return (fis.LookupParameter("X1") IsNot Nothing) And
                       (fis.LookupParameter("X2") IsNot Nothing) And
                       (fis.LookupParameter("X3") IsNot Nothing)
        End Select
        Return False
    End Function

    ''' <summary>
    ''' An elbow (FollowPipe) contributes X1 and a tee (FittingComingBack) contributes X2. If the
    ''' parameter is missing, or the type is another one, control falls off the end and the function
    ''' returns the Double default of 0.
    ''' </summary>
    Private Function GetParameter_X(fis As FamilyInstance, RollingType As CsRollingEnumerators.RollingTypeElement) As Double
        Select Case RollingType
            Case CsRollingEnumerators.RollingTypeElement.FollowPipe
                If fis.LookupParameter("X1") IsNot Nothing Then Return fis.LookupParameter("X1").AsDouble

            Case CsRollingEnumerators.RollingTypeElement.FittingComingBack
                If fis.LookupParameter("X2") IsNot Nothing Then Return fis.LookupParameter("X2").AsDouble

        End Select
    End Function

    ''' <summary>
    ''' Shows the element's level name and that level's elevation converted to millimetres in a
    ''' dialog. It stops with a notice when the element has no level.
    ''' </summary>
    Private Sub GetLevelInformation(eElement As Autodesk.Revit.DB.Element)

        ' Obtenir l'Id Niveau de l'élément:
        Dim idNiveau As ElementId = eElement.LevelId

        ' InvalidElementId marks an element not based on a level; no Level exists to read in that
        ' case.
        If idNiveau.Equals(ElementId.InvalidElementId) Then ' l'élément n'est pas basé sur un niveau  
            TaskDialog.Show("Revit", "L'élément n'est pas basé sur un niveau.")
            Return
        End If

        ' Obtenir l'objet niveau de l'élément:
        Dim level As Level = TryCast(eElement.Document.GetElement(idNiveau), Level)

        Dim Elevation1 As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(level.Elevation, UnitDisplayType.ToMm)

        ' Afficher le nom du niveau et l'élévation:
        Dim msg As String = "L'élément est basé sur un niveau."
        msg += ControlChars.Lf & "Le nom du niveau est:" + level.Name
        msg += ControlChars.Lf & "L'élévation du niveau est:  " + Elevation1.ToString + "cm"
        TaskDialog.Show("Revit", msg)
    End Sub

End Class
