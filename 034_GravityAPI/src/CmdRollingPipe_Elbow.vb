' Builds a rolling offset between two picked pipes using two elbow fittings inside one Revit
' transaction. Execute collects the two pipes and hands them to a CsPipeRollingsCreator. The
' creator's CalculeGeometric and CalculRolling calls supply the points p0, q0, p1 and q1, the
' angles, the diameters and the system type that everything after them reads. One elbow family
' symbol is taken from the first pipe's routing preferences and placed twice. Each elbow is sized,
' oriented by a frame built from those points, and checked or turned by CtrlElbow, and the pipe it
' serves is redrawn to end at its nearest connector. The two elbows are then joined directly or
' through a new pipe.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.DB.Structure
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports System.Collections.Generic
Imports System.Linq
Imports Gravity.API.Common
Imports Gravity.API.RoutingPreference.Tools
Imports System
Imports Autodesk.Revit.Exceptions

<Transaction(TransactionMode.Manual)>
Public Class CmdRollingPipe_Elbow
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Const _prompt As String = ""

    ''' <summary>
    ''' Do : Calcule et crée un dégauchi de forme coudée
    ''' </summary>
    Public Function Execute(ByVal commandData As ExternalCommandData,
                            ByRef message As String,
                            ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute
        ' Get application and document objects
        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
        Dim doc As Document = uiDoc.Document
        Dim thisWnd As System.IntPtr = uiApp.MainWindowHandle

        Dim p As XYZ, PipeElement As Element, Pipe As Pipe
        Dim p_1 As XYZ, PipeElement_1 As Element, Pipe_1 As Pipe
        Dim ErrorMessage As String = String.Empty
        ' Requested elbow angle in degrees; GetStartAngle returns it unchanged when the placed
        ' elbow has an Angle parameter, and 90 when it has none.
        Dim StartAngle As Double = 45

        'Sélectionnez un Tuyau au premier point de dégauchi
        Dim PickedRef As Reference
        Dim PickedRef_1 As Reference

        Try
            ' PickObject throws OperationCanceledException when the user presses Esc, and the
            ' Catch turns that into Cancelled; PipeSelectionFilter limits what can be picked, and
            ' the pick point is later handed to the creator.
            PickedRef = uiDoc.Selection.PickObject(ObjectType.Element,
                                                   New PipeSelectionFilter(),
                                                   "Sélectionnez le premier tuyau...")

            If PickedRef IsNot Nothing Then
                Dim CoordinateLocation As String = CsGeometrieUtils.PointToString(PickedRef.GlobalPoint)
                p = PickedRef.GlobalPoint
                PipeElement = doc.GetElement(PickedRef.ElementId)

                ' An element whose category id differs from the fixed value cancels the command,
                ' so the implicit conversion to Pipe that follows runs only for elements of that
                ' one category.
                If PipeElement.Category.Id.Value <> -2008044 Then
                    Return Result.Cancelled
                End If

                Pipe = PipeElement

            Else
                Return Result.Cancelled
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        Try
            PickedRef_1 = uiDoc.Selection.PickObject(ObjectType.Element,
                                                     New PipeSelectionFilter(),
                                                     "Sélectionnez le second tuyau...")

            If PickedRef_1 IsNot Nothing Then
                Dim CoordinateLocation As String = CsGeometrieUtils.PointToString(PickedRef_1.GlobalPoint)
                p_1 = PickedRef_1.GlobalPoint
                PipeElement_1 = doc.GetElement(PickedRef_1.ElementId)

                If PipeElement_1.Category.Id.Value <> -2008044 Then
                    Return Result.Cancelled
                End If

                Pipe_1 = PipeElement_1

                ' Picking the same pipe twice is compared by element id value and returns Failed
                ' with an explanatory message rather than Cancelled.
                If Pipe.Id.Value = Pipe_1.Id.Value Then
                    message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 2 coudes de 45°..." & vbCrLf &
                              "Le second tuyau ne doit pas être le même que le premier !..."
                    Return Result.Failed
                End If
            Else
                Return Result.Cancelled
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        ' Both pipes and both pick points go into one creator set up for elbows on pipes with no
        ' geometry control. CalculeGeometric must run before AsConditionForContinue is read. The
        ' same instance, also reached as PreparedDataOfRollingCreator, later supplies every point,
        ' angle, diameter and system type.
        Dim RollingCreator As New CsPipeRollingsCreator(Pipe, Pipe_1, CsRollingEnumerators.TypeRolling.Elbow, CsRollingEnumerators.RollingTypeElement.Pipe) With
            {
                .Picked_1 = PickedRef.GlobalPoint,
                .Picked_2 = PickedRef_1.GlobalPoint,
                .MustControl = CsRollingEnumerators.MustControl.None
            }

        'ALGO DE CALCUL DES GEOMETRIES
        RollingCreator.CalculeGeometric()

        '=> LE CONTROL DES GEOMETRIES, NE S'APPLIQUE PAS A CETTE COMMANDE, ON VA CALCULER LES GEOMETRIES A TOUT PRIX..
        If Not RollingCreator.AsConditionForContinue Then
            ' When the creator's check fails, its own Message is appended to the command's title
            ' text; no transaction is open yet, so the model is unchanged.
            message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 2 coudes de 45°..." & vbCrLf & RollingCreator.Message
            Return Result.Failed
        Else
            'ON VA RECUPERER LES CONNECTEURS DES TUYAU, MAIS AVEC L'ENLEVEMENT DE CERTAINES DONNEE INCOHERENTE, SI ON A PAS LIMITER L'USAGER AVANT DANS D'AUTRE COMMANDE DE DEGAUCHI, ON VA CHECKER ICI LES DONNEES INCOHERENTES....
            CsConnectorUtils.GetListOfPipeConnectors(Pipe, RollingCreator.InversePipe)
            CsConnectorUtils.GetListOfPipeConnectors(Pipe_1, RollingCreator.InversePipe)
        End If

        'On selectionne le type de coude approprié au type de tuyau Pipe et Pipe_1
        Dim MostUsableElbowKey As String = String.Empty
        Dim PipeElbowItems As List(Of PipeElbowItem)

        ' Elbow entries are read from the routing preferences of the first pipe's type only,
        ' limited to the Elbows rule group and to entries usable both parallel and perpendicular.
        PipeElbowItems = PipePreferencesUtils.GetPipeElbowsInGroupType(doc,
                                                                       Pipe.PipeType,
                                                                       RoutingPreferenceRuleGroupType.Elbows,
                                                                       CanBeUsedFor.BothParallelAndPerpendicular)

        ' An empty result stops the command before any transaction opens; otherwise the first
        ' entry's key is taken.
        If PipeElbowItems.Count > 0 Then
            MostUsableElbowKey = PipeElbowItems(0).Key
        Else
            message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 2 coudes de 45°..." & vbCrLf &
                      "Ne trouve pas de coude approprié pour ce type de tuyau..." & vbCrLf &
                      "Charger dans ce document un coude approprié pour ce type de tuyau, et placez le dans les préférences de routage ...."

            Return Result.Failed
        End If


        ' This single family symbol is placed for both elbows; a Nothing result fails with a
        ' message asking for an elbow to be loaded into the routing preferences.
        Dim FirstElbow As FamilySymbol = PipePreferencesUtils.GetPipeFirstElbow(doc, Pipe)

        If FirstElbow Is Nothing Then
            message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 2 coudes de 45°..." & vbCrLf &
                      "Ne trouve pas de coude pour ce type de tuyau..." & vbCrLf &
                      "Charger dans ce document un coude approprié pour ce type de tuyau, et placez le dans les préférences de routage !."
            Return Result.Failed
        End If

        ' Both level ids are resolved to Level elements. Only the first pipe's level is used
        ' afterwards: for placing both fittings, for offsetting their Z and for any connecting
        ' pipe created at the end.
        Dim PipeLevelId As ElementId = CsGeometrieUtils.GetPipeLevelId(Pipe)
        Dim PipeLevelId_1 As ElementId = CsGeometrieUtils.GetPipeLevelId(Pipe_1)
        Dim PipeLevel = TryCast(Pipe.Document.GetElement(PipeLevelId), Level)
        Dim PipeLevel_1 = TryCast(Pipe_1.Document.GetElement(PipeLevelId_1), Level)

        'ON VA PREPARER LES 3 POINTS, LE P0 DECALE SUR LE P1 : L'EXTREMITE DU TUYAU , AVEC UN DEGAUCHI AVEC ANGLE DE 45 DEG,
        'CECI EST SEULEMENT UNE ETAPE INTERMEDIAIRE QUI JOUPERA UN ROLE POUR CALCULER ENSUITE LE DEGAUCHI FINALE DU TUYAU....


        '#####################################################################################
        '### RAPPEL DES DONNEES NECESSAIRES POUR FAIRE LE CALCUL DES DIFFERENTES GEOMETRIES ###
        '#####################################################################################

        '################################ TUYAU 1 ################################

        'Diamètre Pipe
        Dim Dia As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(Pipe.Diameter, UnitDisplayType.Standard)

        'ReferenceLevel exprime bien le level, or levelOffset décale bien le tuyau par rapport au tuyau Parent exemple celui d'un bac à douche.
        Dim ElevationPipe = CsConvertUnitUtils.ConvertValueFromInternalUnits(PipeLevel.Elevation, UnitDisplayType.Standard)
        Dim ElevationPipe_1 = CsConvertUnitUtils.ConvertValueFromInternalUnits(PipeLevel_1.Elevation, UnitDisplayType.Standard)
        Dim PipeFitting As FamilyInstance

        'Tuyau Level Offset
        Dim POffset_Pipe As Double = Pipe.LevelOffset
        Dim POffset_Pipe_1 As Double = Pipe_1.LevelOffset
        Dim PipeLevelOffset = CsConvertUnitUtils.ConvertValueFromInternalUnits(Pipe.LevelOffset, UnitDisplayType.Standard)
        Dim PipeLevelOffset_1 = CsConvertUnitUtils.ConvertValueFromInternalUnits(Pipe_1.LevelOffset, UnitDisplayType.Standard)

        'Tuyau Reference Level
        Dim PipeRefLevel = Pipe.ReferenceLevel
        Dim PipeRefLevel_1 = Pipe_1.ReferenceLevel

        'Element MepCurve
        Dim PipeEMepCurve As MEPCurve = TryCast(Pipe, MEPCurve)
        Dim Pipe_1EMepCurve As MEPCurve = TryCast(Pipe_1, MEPCurve)

        '##################################
        '### TRANSACTION DE DEGAUCHISSAGE ###
        '##################################

        Using Tran As New Transaction(doc)
            ' Every model change happens inside this one transaction. An early Return Failed
            ' leaves it uncommitted, and disposing it at the end of the Using discards those
            ' changes. An exception is rolled back explicitly and shown in a dialog.
            Try
                Tran.Start("Rolling Offset Elbow")

                Dim Tr = Transform.Identity
                Dim TransformPipe As Transform = Transform.Identity

                Dim PreparedDataOfRollingCreator = RollingCreator

                'ON VA CREER UN COUDE AUQUEL ON VA LUI DONNER UN ANGLE 45°, sans dimension
                'Dans un premier temps
                If Not FirstElbow.IsActive Then
                    ' An inactive symbol has to be activated before an instance of it can be
                    ' placed, and the regeneration makes the activation take effect.
                    FirstElbow.Activate()
                    doc.Regenerate()
                End If
                ' The first elbow is placed at the origin on the first pipe's level, and its start
                ' angle is read from it before any final position is computed; it is moved and
                ' oriented afterwards.
                Dim FirstPipeFitting As FamilyInstance = doc.Create.NewFamilyInstance(XYZ.Zero, FirstElbow, PipeLevel, StructuralType.NonStructural)

                Dim CoordinateLocation_1 As String = TryCast(FirstPipeFitting.Location, LocationPoint).Point.XyzToString()
                doc.Regenerate()

                'ON CALCULE LE DEGAUCHI
                Dim ConLayout As Connector = Nothing

                ' CalculRolling receives the angle from GetStartAngle: with StartAngle = 45 and an
                ' Angle parameter on the elbow it gets 45, and without that parameter it gets 90;
                ' the second argument is 0. Angle_1, Angle_2, DiameterFrom, DiameterTo and the
                ' points are read from the creator after this call.
                RollingCreator.CalculRolling(GetStartAngle(FirstPipeFitting, StartAngle), 0)


                ' The first elbow takes Angle_1 and DiameterFrom; a False result ends the command
                ' with ErrorMessage appended to the title text.
                If Not SetAngleAndDiameter(FirstPipeFitting, PreparedDataOfRollingCreator.Angle_1, PreparedDataOfRollingCreator.DiameterFrom, ErrorMessage) Then
                    message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 2 coudes de 45°..." & vbCrLf & ErrorMessage
                    Return Result.Failed
                End If


                'ON DOIT DEPLACER CET OBJET AVEC UN DECALLAGE GLOBALE EN Z WAllisable
                Dim NewLocation As XYZ = New XYZ(PreparedDataOfRollingCreator.q0.X, PreparedDataOfRollingCreator.q0.Y, PreparedDataOfRollingCreator.q0.Z - PipeLevel.ProjectElevation)

                'SE FAIT LAROUTE Revit se locate trop bas pour repartir en Z !
                ElementTransformUtils.MoveElement(doc, FirstPipeFitting.Id, NewLocation)
                ' The preceding move is a translation, so the elbow, starting at the origin, is
                ' shifted by q0's X and Y and by q0's Z reduced by the first level's
                ' ProjectElevation.
                Dim CoordinateLocation_2 As String = TryCast(FirstPipeFitting.Location, LocationPoint).Point.XyzToString()

                'ON VA DEGAUCHIR CET OBJECT SUR BASE DE CES NOUVELLE COORDONEE FINALE
                Dim DirAsV_1 As XYZ = PreparedDataOfRollingCreator.q0 - PreparedDataOfRollingCreator.p0
                ' The frame's X axis points from p0 to q0, Z is X crossed with the vector from p0
                ' to q1, and Y is Z crossed with X, giving a right-handed frame. For X = (1,0,0)
                ' and q1 - p0 = (0,1,0), Z = (0,0,1) and Y = (0,1,0). When p0, q0 and q1 lie on
                ' one line, Z and Y come out as zero vectors.
                Dim DirAsV_2 As XYZ = DirAsV_1.CrossProduct(PreparedDataOfRollingCreator.q1 - PreparedDataOfRollingCreator.p0)
                Dim DirAsV_3 As XYZ = DirAsV_2.CrossProduct(DirAsV_1)

                Tr.BasisX = DirAsV_1
                Tr.BasisY = DirAsV_3
                Tr.BasisZ = DirAsV_2
                Tr.Origin = RollingCreator.q0

                ' CsTransformUtils.SetTransform applies this frame, anchored at q0, to the first
                ' elbow before CtrlElbow checks its connector direction.
                CsTransformUtils.SetTransform(doc, FirstPipeFitting, Tr)

                ' CtrlElbow may rotate the elbow in quarter turns to bring a connector in line
                ' with v2 and returns the chosen connector in ConLayout. If no connector lines up,
                ' the command fails with its message.
                If Not CtrlElbow(doc, FirstPipeFitting, RollingCreator, ConLayout, ErrorMessage) Then
                    message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 2 coudes de 45°..." & vbCrLf & ErrorMessage
                    Return Result.Failed
                End If

                'CONSTRUCTION DU SEGMENT INTERMEDIAIRE ENTRE Q0 (Extremité du Pipe) ET P0 (Centre du Coude par rapport au Level).....
                Dim ConnectorNearToDatum As Connector = CsConnectorUtils.GetConnectorClosestTo(FirstPipeFitting, PreparedDataOfRollingCreator.p0)
                ' The first pipe's curve is replaced by a straight line from p0 to the elbow
                ' connector nearest p0, and the pipe is then joined to the elbow at that
                ' connector's origin.
                CType(Pipe.Location, LocationCurve).Curve = Line.CreateBound(PreparedDataOfRollingCreator.p0, ConnectorNearToDatum.Origin)
                CsConnectorUtils.Connect(ConnectorNearToDatum.Origin, Pipe, FirstPipeFitting)

                'ON VA SE PREOCCUPER DE CRER LE SECOND COUDE
                'Dans un premier temps
                Dim NewLocation_1 As XYZ = New XYZ(PreparedDataOfRollingCreator.q1.X, PreparedDataOfRollingCreator.q1.Y, PreparedDataOfRollingCreator.q1.Z - PipeLevel.ProjectElevation)
                ' The second elbow reuses the already active symbol and is created directly at q1,
                ' with Z reduced by the first level's ProjectElevation, instead of being placed at
                ' the origin and moved.
                Dim LastPipeFitting As FamilyInstance = doc.Create.NewFamilyInstance(NewLocation_1, FirstElbow, PipeLevel, StructuralType.NonStructural)

                doc.Regenerate()


                ' The second elbow takes Angle_2 and DiameterTo, so the two elbows get different
                ' sizes when the creator reports different diameters.
                If Not SetAngleAndDiameter(LastPipeFitting, PreparedDataOfRollingCreator.Angle_2, PreparedDataOfRollingCreator.DiameterTo, ErrorMessage) Then
                    message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 2 coudes de 45°..." & vbCrLf & ErrorMessage
                    Return Result.Failed
                End If

                Dim CoordinateLocation_4 As String = TryCast(LastPipeFitting.Location, LocationPoint).Point.XyzToString()

                'contruction du quatrième point Q0 par rapport à AngleStartPipe_1, et du P0
                Dim DirAsV_4 As XYZ = PreparedDataOfRollingCreator.q1 - PreparedDataOfRollingCreator.p1
                ' The second frame mirrors the first from the other side: X points from p1 to q1,
                ' Z is X crossed with the vector from p1 to q0, and Y is Z crossed with X.
                Dim DirAsV_5 As XYZ = DirAsV_4.CrossProduct(PreparedDataOfRollingCreator.q0 - PreparedDataOfRollingCreator.p1)
                Dim DirAsV_6 As XYZ = DirAsV_5.CrossProduct(DirAsV_4)

                Tr.BasisX = DirAsV_4
                Tr.BasisY = DirAsV_6
                Tr.BasisZ = DirAsV_5
                Tr.Origin = RollingCreator.q0

                'Exécution du dégauchi du second coude
                CsTransformUtils.SetTransform(doc, LastPipeFitting, Tr)

                Dim ConnectorNearToDatum_1 As Connector = CsConnectorUtils.GetConnectorClosestTo(LastPipeFitting, PreparedDataOfRollingCreator.p1)
                ' As with the first pipe, the second is redrawn from p1 to the second elbow's
                ' connector nearest p1 and connected there.
                CType(Pipe_1.Location, LocationCurve).Curve = Line.CreateBound(PreparedDataOfRollingCreator.p1, ConnectorNearToDatum_1.Origin)
                CsConnectorUtils.Connect(ConnectorNearToDatum_1.Origin, Pipe_1, LastPipeFitting)

                'ON VA Connecter les 2 coude, ensemble
                'Find the connector closest to the given location among connectors in an element
                Dim Con_q1_1 As Connector = CsConnectorUtils.GetConnectorClosestTo(FirstPipeFitting, PreparedDataOfRollingCreator.q1)
                ' These two connectors are the ends to join. If CsGeometrieUtils.IsEqual finds
                ' their origins equal, they are connected directly. Otherwise a new pipe of the
                ' first pipe's type, on the first pipe's level, is drawn between them.
                Dim Con_q0_1 As Connector = CsConnectorUtils.GetConnectorClosestTo(LastPipeFitting, PreparedDataOfRollingCreator.q0)


                If CsGeometrieUtils.IsEqual(Con_q1_1.Origin, Con_q0_1.Origin) = True Then
                    'Connect the connector to another connector
                    Con_q1_1.ConnectTo(Con_q0_1)
                Else
                    Dim Pipe_3 As Pipe = Plumbing.Pipe.Create(doc,
                                                              Pipe.PipeType.Id,
                                                              PipeLevelId,
                                                              Con_q1_1,
                                                              Con_q0_1)

                    ' The bridging pipe is sized with DiameterFrom, the same value given to the
                    ' first elbow, and gets the creator's MepSystemTypeId.
                    Dim Param As Autodesk.Revit.DB.Parameter = Pipe_3.Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM)
                    Param.Set(PreparedDataOfRollingCreator.DiameterFrom)
                    Pipe_3.SetSystemType(RollingCreator.MepSystemTypeId)

                End If

                Tran.Commit()

            Catch ex As Exception
                Tran.RollBack()
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                Return Result.Failed
            End Try
        End Using

        Return Result.Succeeded

    End Function

    ''' <summary>
    ''' The command is enabled only when an active document exists and it is a project; family
    ''' documents and the state with no open document disable it.
    ''' </summary>
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication,
                                       ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns 90 when the fitting has no Angle parameter. A StartAngle of 0 returns the
    ''' parameter's current stored value, and any other StartAngle is returned unchanged.
    ''' </summary>
    Private Function GetStartAngle(ByVal fis As FamilyInstance, ByVal StartAngle As Double) As Double
        Dim AngleP As Autodesk.Revit.DB.Parameter = fis.LookupParameter("Angle")
        If AngleP Is Nothing Then
            Return 90
        End If

        If StartAngle = 0 Then
            Return AngleP.AsDouble()
        Else
            Return StartAngle
        End If


    End Function

    ''' <summary>
    ''' Sets a writable Angle parameter, converted from degrees to radians, and sets each existing
    ''' parameter looked up by the names d, d1 and d2 to the given value.
    ''' </summary>
    Private Function SetAngleAndDiameter_(ByVal fis As FamilyInstance,
                                           ByVal AngleInDegree As Double,
                                           ByVal DiameterInmm As Double,
                                           ByRef ErrorMessage As String) As Boolean
        With fis
            Dim Ap As Autodesk.Revit.DB.Parameter = .LookupParameter("Angle")
            If Not Ap Is Nothing Then
                If Not Ap.IsReadOnly Then
                    .LookupParameter("Angle").Set(AngleInDegree * Math.PI / 180)
                End If
            End If

            Dim Dp As Autodesk.Revit.DB.Parameter = .LookupParameter("d")
            If Dp IsNot Nothing Then
                Dp.Set(DiameterInmm)
            End If

            Dim d1p As Autodesk.Revit.DB.Parameter = .LookupParameter("d1")
            If d1p IsNot Nothing Then
                d1p.Set(DiameterInmm)
            End If

            Dim d2p As Autodesk.Revit.DB.Parameter = .LookupParameter("d2")
            If d2p IsNot Nothing Then
                d2p.Set(DiameterInmm)
            End If

        End With

        Return True

    End Function

    ''' <summary>
    ''' Writes an angle and a diameter onto a fitting. The angle goes to a writable Angle parameter
    ''' after conversion, e.g. 45 × π / 180 ≈ 0.785398 radians. The diameter is set as given on
    ''' whichever parameter CsParameterLookup.FindDiameterParameter returns for each of the
    ''' arguments -1, 1 and 2; a lookup that returns Nothing is skipped.
    ''' </summary>
    Private Function SetAngleAndDiameter(ByVal fis As FamilyInstance,
                                           ByVal AngleInDegree As Double,
                                           ByVal DiameterInmm As Double,
                                           ByRef ErrorMessage As String) As Boolean
        Dim ParamDiameter As Autodesk.Revit.DB.Parameter = Nothing

        With fis
            Dim Ap As Autodesk.Revit.DB.Parameter = .LookupParameter("Angle")
            If Not Ap Is Nothing Then
                If Not Ap.IsReadOnly Then
                    .LookupParameter("Angle").Set(AngleInDegree * Math.PI / 180)
                End If
            End If

            ParamDiameter = CsParameterLookup.FindDiameterParameter(fis, -1)

            If ParamDiameter IsNot Nothing Then
                ParamDiameter.Set(DiameterInmm)
            End If

            ParamDiameter = Nothing
            ParamDiameter = CsParameterLookup.FindDiameterParameter(fis, 1)

            If ParamDiameter IsNot Nothing Then
                ParamDiameter.Set(DiameterInmm)
            End If

            ParamDiameter = Nothing
            ParamDiameter = CsParameterLookup.FindDiameterParameter(fis, 2)

            If ParamDiameter IsNot Nothing Then
                ParamDiameter.Set(DiameterInmm)
            End If

        End With

        Return True

    End Function

    ''' <summary>
    ''' Looks for the elbow connector whose facing direction (its coordinate system's BasisZ) equals
    ''' the normalized v2 within 0.000001. The connector nearest q0 is tried first, then the one
    ''' nearest q1. The match comes back through ConInDirectionV2, the result tells whether one was
    ''' found, and ErrorMessage is set when none was.
    ''' </summary>
    Private Function CtrlElbow(ByVal doc As Document,
                                ByVal Elbow As FamilyInstance,
                                ByVal RollingCreator As CsPipeRollingsCreator,
                                ByRef ConInDirectionV2 As Connector,
                                ByRef ErrorMessage As String) As Boolean
        Dim Ok As Boolean

        Dim Con_q0 As Connector = CsConnectorUtils.GetConnectorClosestTo(Elbow, RollingCreator.q0)
        Dim Con_q1 As Connector = CsConnectorUtils.GetConnectorClosestTo(Elbow, RollingCreator.q1)
        Dim DirV2 As XYZ = RollingCreator.v2.Normalize

        If Con_q0 IsNot Nothing AndAlso
            DirV2.IsAlmostEqualTo(Con_q0.CoordinateSystem.BasisZ, 0.000001) Then
            ConInDirectionV2 = Con_q0
            Ok = True
        End If

        If Con_q1 IsNot Nothing AndAlso Not Ok Then
            If DirV2.IsAlmostEqualTo(Con_q1.CoordinateSystem.BasisZ, 0.000001) Then
                ConInDirectionV2 = Con_q1
                Ok = True
            End If
        End If

        ' With no match and both connectors present, the connector nearest q1 stays the candidate,
        ' and the elbow is turned about a line through its location point along its own X axis. Up
        ' to two quarter turns are made, retesting after each, so the last test sees the elbow
        ' 180° from where it started. If either connector is missing, no rotation is tried.
        If Not Ok And Con_q0 IsNot Nothing And Con_q1 IsNot Nothing Then
            If Con_q0 IsNot Nothing Then ConInDirectionV2 = Con_q0
            If Con_q1 IsNot Nothing Then ConInDirectionV2 = Con_q1

            Dim Lp As LocationPoint = TryCast(Elbow.Location, LocationPoint)

            Dim Ax As Line = Line.CreateBound(Lp.Point, Lp.Point + Elbow.GetTransform().BasisX)

            If Not Ok Then
                ElementTransformUtils.RotateElement(doc, Elbow.Id, Ax, CsConvertUnitUtils.ConvertDegreeToRadian(90))

                If Not Ok Then
                    Ok = DirV2.IsAlmostEqualTo(ConInDirectionV2.CoordinateSystem.BasisZ, 0.000001)
                End If

                If Not Ok Then
                    ElementTransformUtils.RotateElement(doc, Elbow.Id, Ax, CsConvertUnitUtils.ConvertDegreeToRadian(90))

                    If Not Ok Then
                        Ok = DirV2.IsAlmostEqualTo(ConInDirectionV2.CoordinateSystem.BasisZ, 0.000001)
                    End If
                End If

            End If

        End If

        If Not Ok Then ErrorMessage = "Gravity n'a pas pu déterminer la position du coude ou l'angle du dégauchi !"

        Return Ok

    End Function


End Class
