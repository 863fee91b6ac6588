' Offsets one picked pipe onto a second one through a tee and an elbow, as a Revit external
' command. Execute has the user pick two distinct pipes, reads the tee and elbow entries in the
' first pipe's routing preferences, and shows a dialog whose choices set the placement mode, the
' elbow family-name fragment and the elbow angle. A CsPipeRollingsCreator computes the offset
' geometry from the two pipes and the picked points. Its points and diameters then drive a single
' transaction that places and orients both fittings, trims and reconnects the pipes, and adds
' linking pipes where connectors do not meet. The private helpers write fitting angle and diameter
' parameters and read the X-named lengths used in the space check, while IsCommandAvailable limits
' the command to project documents.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common
Imports Gravity.API.Common.CsConnectorUtils
Imports Gravity.API.Common.CsGeometrieUtils
Imports Gravity.API.Common.CsRollingEnumerators
Imports Gravity.API.RoutingPreference.Tools
Imports Gravity.WIN.Common

''' <summary>
''' Manual mode means Revit opens no transaction for this command, so every model change in Execute
''' has to happen inside the Transaction started further down; a model edit made outside it would be
''' rejected by the API.
''' </summary>
<Transaction(TransactionMode.Manual)>
Public Class CmdNappeTools_Dialogue
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Const _prompt = ""

    ' --------------------------------------------------------------------------------------------
    ' CmdNappeTools_Dialogue
    ' Dans un Projet
    ' --------------------------------------------------------------------------------------------
    Public Function Execute(ByVal commandData As ExternalCommandData,
                            ByRef message As String,
                            ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiApp.Application

        Dim doc As Document = uiDoc.Document

        Dim element_1 As Element
        Dim element_2 As Element

        Dim pipe_1 As Plumbing.Pipe
        Dim pipe_2 As Plumbing.Pipe

        Dim reference_1 As Reference
        Dim reference_2 As Reference

        Const DiameterMsg As String = "Décalage sur 2 Tuyaux, le premier sélectionné décaler sur le deuxième sélectionné avec 1 té 90°...!"

        Dim ErrorMessage As String = String.Empty

        ' Scales each diameter in the fallback space check, which is used when a fitting has no X
        ' parameters.
        Dim FactorForDiameter As Double = 1.5
        Dim MyTransform As Transform

        ' Feeds GetStartAngle for the tee and is also the elbow angle kept when the dialog does
        ' not return OK.
        Dim AngleInDegree As Double = 90

        Dim p1_IsConnected As Boolean
        Dim p2_IsConnected As Boolean

        Dim p1_ConnectedTo As XYZ
        Dim p2_ConnectedTo As XYZ

        Dim p11_ConnectedTo As XYZ = Nothing
        Dim p22_ConnectedTo As XYZ = Nothing

        Dim piper As Element = Nothing
        Dim piper1 As Element = Nothing

        Dim Have_To_Modified_p1_Length As Boolean
        Dim Have_To_Modified_p2_Length As Boolean

        Dim Diameter_p1 As Double
        Dim Diameter_p2 As Double

        Dim DeltaAngle As Double
        Dim SpaceOfRolling As Double
        Dim DistanceMinimum As Double

        '
        ' Get elementId of the first pipe
        '
        Try
            ' PickObject blocks until the user picks an element that passes PipeSelectionFilter;
            ' pressing Escape raises OperationCanceledException, which the Catch below turns into
            ' Result.Cancelled so it is not reported as an error.
            reference_1 = uiDoc.Selection.PickObject(ObjectType.Element, _
                                                     New PipeSelectionFilter(), _
                                                     "Sélectionnez le premier tuyau...")

            If reference_1 IsNot Nothing Then
                '
                ' To display the first picked point
                '
                Dim DiameterStr As String = PointToString(reference_1.GlobalPoint, UnitDisplayType.Feet)

                '
                ' Get element and identifier
                '
                element_1 = doc.GetElement(reference_1.ElementId)

                ' The category is checked again after picking: any element whose category is not
                ' pipe curves ends the command as cancelled before the Plumbing.Pipe assignment is
                ' reached.
                If element_1.Category.Id.Value = BuiltInCategory.OST_PipeCurves Then
                    pipe_1 = element_1
                Else
                    Return Result.Cancelled
                End If
            Else
                Return Result.Cancelled
            End If

        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        '
        ' Get elementId of the second pipe
        '
        Try
            ' Same picking flow as for the first pipe. The order matters: pipe_1 later receives
            ' the tee and pipe_2 the elbow, and pipe_1's type drives every fitting lookup and the
            ' type of every new pipe.
            reference_2 = uiDoc.Selection.PickObject(ObjectType.Element, _
                                                     New PipeSelectionFilter(), _
                                                     "Sélectionnez le second tuyau...")

            If reference_2 IsNot Nothing Then
                '
                ' To display the second picked point
                '
                Dim DiameterStr As String = PointToString(reference_2.GlobalPoint, UnitDisplayType.Feet)
                '
                ' Get element and identifier
                '
                element_2 = doc.GetElement(reference_2.ElementId)

                If element_2.Category.Id.Value = BuiltInCategory.OST_PipeCurves Then
                    pipe_2 = element_2
                Else
                    Return Result.Cancelled
                End If

                ' Picking the same pipe twice is rejected by comparing integer ids; unlike the
                ' cancel paths, this returns Failed with message filled, so Revit shows the text
                ' to the user.
                If pipe_1.Id.IntegerValue = pipe_2.Id.IntegerValue Then
                    message = "Décalage sur 2 Tuyaux, le premier sélectionné décaler sur le deuxième sélectionné avec 1 té 90°..." & vbCrLf & _
                              "Le second tuyau ne doit pas être le même que le premier !..."
                    Return Result.Failed
                End If

            Else
                Return Result.Cancelled
            End If

        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        '
        ' Get the calsse RoutingPreferenceConstructor
        '
        Dim ChangeElbowType As ChangeElbowType = ChangeElbowType.Unknew
        '
        Dim RoutingPr As New RoutingPreferenceConstructor(doc)
        '
        Dim _segments = RoutingPr.Segments
        Dim _fittings = RoutingPr.Fittings
        Dim _materials = RoutingPr.Materials
        Dim _pipeSchedules = RoutingPr.PipeSchedules
        Dim _pipeTypes = RoutingPr.PipeTypes

        '
        '
        '
        Dim ListPipeTypes = PipePreferencesUtils.ListPipesType(doc, _pipeTypes)

        '
        '
        '
        Dim ListPipeElbow As List(Of PipeElbowItem) = Nothing
        ' Elbow choices for the dialog are read only when the routing constructor reported at
        ' least one pipe type; otherwise ListPipeElbow stays Nothing and the dialog receives
        ' Nothing.
        If (_pipeTypes.Count > 0) Then
            ListPipeElbow = PipePreferencesUtils.GetPipeElbowsInGroupType(doc, _
                                                                          pipe_1.PipeType, _
                                                                          RoutingPreferenceRuleGroupType.Elbows, _
                                                                          CanBeUsedFor.Both_Size_Set)
        End If

        ' --------------------------------------------------------------------------------------------
        Dim CheckedIndex As Integer
        ' These defaults remain in force when the dialog closes with a result other than OK or
        ' Cancel: automatic placement, empty names and an elbow angle equal to AngleInDegree (90).
        Dim TypePlacement As RollingTypePlacement = RollingTypePlacement.Automatic
        Dim PipeTypeName As String = String.Empty
        Dim SymbolName As String = String.Empty
        Dim AngleElbow As Double = AngleInDegree
        '
        CheckedIndex = 0

        ' --------------------------------------------------------------------------------------------
        Dim NappeDialogue As New CFNappeTool_Dialogue(commandData.Application.Application.VersionNumber)
        '
        NappeDialogue.Doc = doc
        ' The dialog is filled before ShowDialog. It receives the pipe types, the type list, the
        ' elbow list, the current choice index and the first pipe's type as its starting point,
        ' and it opens owned by Revit's main window.
        NappeDialogue.PipeTypes = _pipeTypes
        '
        NappeDialogue.ListPipeTypes = ListPipeTypes
        NappeDialogue.ListPipeElbow = ListPipeElbow
        '
        NappeDialogue.ChangeElbowType = ChangeElbowType
        NappeDialogue.CheckedIndex = CheckedIndex
        NappeDialogue.PipeTypeName = PipeTypeName
        '
        NappeDialogue.PipeType = pipe_1.PipeType
        NappeDialogue.AngleElbow = AngleElbow
        NappeDialogue.SymbolName = SymbolName
        '
        NappeDialogue.ShowDialog(New WindowHandle(commandData.Application.MainWindowHandle))
        '
        Select Case NappeDialogue.DialogResult
            '
            Case System.Windows.Forms.DialogResult.OK
                '
                Select Case NappeDialogue.CheckedIndex
                    '
                    Case 0
                        ' Choice index 0 maps to ChangeType and 1 to Automatic; any other index
                        ' leaves TypePlacement at its Automatic default.
                        TypePlacement = RollingTypePlacement.ChangeType
                    Case 1
                        TypePlacement = RollingTypePlacement.Automatic
                    Case Else
                End Select
                '
                '
                PipeTypeName = NappeDialogue.PipeTypeName
                ' SymbolName becomes the family-name fragment used to find the elbow symbol inside
                ' the transaction, and AngleElbow is passed to CalculRolling together with the
                ' tee's start angle.
                SymbolName = NappeDialogue.SymbolName
                AngleElbow = NappeDialogue.AngleElbow
                '
            Case System.Windows.Forms.DialogResult.Cancel
                ' Cancelling the dialog stops the command before any fitting lookup or model
                ' change.
                Return Result.Cancelled
            Case Else
        End Select
        '
        NappeDialogue = Nothing
        ' --------------------------------------------------------------------------------------------
        '
        Dim Te_Key_Type As String = String.Empty
        Dim Te_FamilySymbol_Name As String = String.Empty
        '
        Dim Te_NewFamilySymbole As FamilySymbol = Nothing
        '
        Dim ListFittings As List(Of PipeTeeItem) = PipePreferencesUtils.GetPipeTeeInGroupType(doc, _
                                                                                              pipe_1.PipeType, _
                                                                                              RoutingPreferenceRuleGroupType.Junctions, _
                                                                                              CanBeUsedFor.Both_Size_Set)
        '
        ' Si le type de tuyau a un té L'enregistrer
        '
        If (ListFittings.Count > 0) Then
            ' Only the first junction entry's key is kept. The tee symbol used later is the first
            ' pipe-fitting FamilySymbol whose family name contains this key, in the collector's
            ' order.
            Te_Key_Type = ListFittings(0).Key
        Else
            '
            ' Si le type de tuyau n'a pas de té le charger ou faite une alert message "charger votre té !" et annuler
            '
            message = "Décalage sur 2 Tuyaux, le premier sélectionné décaler sur le deuxième sélectionné avec 1 té 90°..." & vbCrLf & _
                      "Ne trouve pas de Té approprié pour ce type de tuyau..." & vbCrLf & _
                      "Charger dans ce document un Té approprié pour ce type de tuyau, et placez le dans les préférences de routage ..."
            ' No transaction has been opened yet, so failing here leaves nothing to undo.
            Return Result.Failed
        End If

        ' Chercher un type de famille PipeFitting
        ' dont le nom de la famille contient : Te_Key_Type
        ' Et prendre le FirstOrDefault

        Dim te_NewFamilySymbol As FamilySymbol = (From e As FamilySymbol In New FilteredElementCollector(doc) _
                                                   .OfClass(GetType(FamilySymbol)) _
                                                   .OfCategory(BuiltInCategory.OST_PipeFitting)
                                               Where e.Family.Name.Contains(Te_Key_Type)).FirstOrDefault

        ' --------------------------------------------------------------------------------------------
        ' Créer une instance de PipeRollingsCreator
        ' --------------------------------------------------------------------------------------------
        Dim pipeRolling As New CsPipeRollingsCreator(pipe_1, _
                                                     pipe_2, _
                                                     TypeRolling.__90, _
                                                     RollingTypeElement.Fitting)

        ' --------------------------------------------------------------------------------------------
        ' Ajouter les cordonées des points saisi, pour calculé :
        '  * La distance minimum entre les deux axes des deux conduites
        '  * Le p0
        '  * Le p1
        '  * L'espace du décalage
        ' --------------------------------------------------------------------------------------------
        With pipeRolling
            ' All inputs of the calculation are assigned before CalculeGeometric is called:
            ' placement mode, both picked points and the MustControl flags, which are combined
            ' with Or so both controls are requested together.
            .TypePlacement = TypePlacement
            .Picked_1 = reference_1.GlobalPoint
            .Picked_2 = reference_2.GlobalPoint
            '
            .MustControl = CsRollingEnumerators.MustControl.Pedf_Initial Or CsRollingEnumerators.MustControl.Ped_Initial
            '
            .CalculeGeometric()
            '
            If .AsConditionForContinue = False Then
                ' When the calculation reports that the offset cannot go on, its own Message is
                ' appended to the command's header text, and the command fails before any
                ' transaction opens.
                message = "Décalage sur 2 Tuyaux, le premier sélectionné décaler sur le deuxième sélectionné avec 1 té 90°..." & vbCrLf & _
                          .Message
                Return Result.Failed
            End If
        End With

        ' --------------------------------------------------------------------------------------------
        ' TRANSACTION
        ' --------------------------------------------------------------------------------------------
        Dim pipeLevelId_1 As ElementId = GetPipeLevelId(pipe_1)
        ' level_1 later anchors both new fittings and the Z correction, and pipeLevelId_1 is the
        ' level of every pipe created in the transaction.
        Dim pipeLevelId_2 As ElementId = GetPipeLevelId(pipe_2)

        ' Both lookups go through pipe_1's document, which is the document both pipes were picked
        ' from; TryCast yields Nothing when the id does not resolve to a Level.
        Dim level_1 As Level = TryCast(pipe_1.Document.GetElement(pipeLevelId_1), Level)
        Dim level_2 As Level = TryCast(pipe_1.Document.GetElement(pipeLevelId_2), Level)

        Dim elevation_1 As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(level_1.Elevation, UnitDisplayType.Millimeters)
        Dim elevation_2 As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(level_2.Elevation, UnitDisplayType.Millimeters)

        Dim Offset_1 As Double = pipe_1.LevelOffset
        Dim Offset_2 As Double = pipe_2.LevelOffset

        Dim Offset1 As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(pipe_1.LevelOffset, UnitDisplayType.Millimeters)
        Dim Offset2 As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(pipe_2.LevelOffset, UnitDisplayType.Millimeters)

        Dim ReferenceLevel_1 As ElementId = pipe_1.ReferenceLevel.Id
        Dim ReferenceLevel_2 As ElementId = pipe_2.ReferenceLevel.Id

        ' Every model change runs inside this one transaction. A Return Result.Failed inside the
        ' Try leaves it uncommitted, and disposing it at End Using discards the placed fittings
        ' and the edited pipes, so a failed check leaves the model as it was.
        Using tx As New Transaction(doc)
            '
            Try
                ' The name passed to Start is the label that appears in Revit's undo list for this
                ' change.
                tx.Start("Nappe Tools RollingAngleDialog")
                '
                ' --------------------------------------------------------------------------------------------
                ' Créer une matrice de décalage 
                ' --------------------------------------------------------------------------------------------
                Dim myTransformMatrix As Transform = Transform.Identity
                '
                MyTransform = Transform.Identity
                '
                ' --------------------------------------------------------------------------------------------
                ' Récupérer l'information IsConnected : StartPipeConnector
                ' --------------------------------------------------------------------------------------------
                Dim startPipeConnector As Connector = pipeRolling.StartPipeConnectedTo

                If startPipeConnector IsNot Nothing Then
                    CsConnectorUtils.GetIsConnectedAt(startPipeConnector)
                End If

                ' --------------------------------------------------------------------------------------------
                ' Récupérer l'information ConnectedTo : EndPipeConnector
                ' --------------------------------------------------------------------------------------------
                Dim endPipeConnector As Connector = pipeRolling.EndPipeConnectedTo
                Dim FirstConnector As Connector
                ' If the calculation exposes an end connector, whatever GetIsConnectedAt reports
                ' as attached to it is disconnected first. This frees the connector so the bypass
                ' pipe created later can be joined to it.
                If endPipeConnector IsNot Nothing Then
                    FirstConnector = CsConnectorUtils.GetIsConnectedAt(endPipeConnector)
                    If (FirstConnector IsNot Nothing) Then
                        endPipeConnector.DisconnectFrom(FirstConnector)
                    End If
                End If

                Dim fis As FamilyInstance
                Dim fis_coude As FamilyInstance

                ' --------------------------------------------------------------------------------------------
                ' Placer le premier Té
                ' --------------------------------------------------------------------------------------------
                With pipeRolling
                    ' Place a family instance at tranformed origin
                    If Not te_NewFamilySymbol.IsActive Then
                        ' A FamilySymbol must be active before NewFamilyInstance can place it; the
                        ' Regenerate makes the activation take effect before placement.
                        te_NewFamilySymbol.Activate()
                        doc.Regenerate()
                    End If
                    ' The tee is first placed at the model origin on level_1 and then regenerated
                    ' so its parameters can be read. It has to exist before CalculRolling because
                    ' GetStartAngle reads its Angle parameter. With AngleInDegree at 90,
                    ' GetStartAngle returns 90 whether or not that parameter exists, so
                    ' CalculRolling receives 90 and AngleElbow.
                    fis = doc.Create _
                             .NewFamilyInstance(XYZ.Zero, _
                                                te_NewFamilySymbol, _
                                                level_1, _
                                                Autodesk.Revit.DB.Structure.StructuralType.NonStructural)
                    '
                    ' Regenrate
                    ' --------------------------------------------------------------------------------------------
                    doc.Regenerate()

                    ' --------------------------------------------------------------------------------------------
                    ' - Retourne : StartAngle
                    ' - Paramètre Angle ByRef StartAngle As Double
                    ' - Paramètre calculé :
                    '   .DiameterFrom / .DiameterTo
                    '   Setting parameters : diameter1, diameter2, diameters, angle, position
                    ' --------------------------------------------------------------------------------------------
                    pipeRolling.CalculRolling(GetStartAngle(fis, AngleInDegree), AngleElbow)
                    ' --------------------------------------------------------------------------------------------

                    ' --------------------------------------------------------------------------------------------
                    ' Setting parameters : diameter1, diameter2, diameters, angle, position
                    ' --------------------------------------------------------------------------------------------
                    If Not SetAngleAndDiameter(fis, .Angle_1, .DiameterFrom, .DiameterTo, RollingTypeElement.Fitting, ErrorMessage) Then
                        '
                        message = "Décalage sur 2 Tuyaux, le premier sélectionné décaler sur le deuxième sélectionné avec 1 té 90°..." & vbCrLf & _
                                  ErrorMessage
                        ' Failing here returns from inside the Using, so the tee just placed is
                        ' discarded with the uncommitted transaction.
                        Return Result.Failed
                        '
                    End If

                    ' The tee moves to q0's X and Y, with Z reduced by level_1's project
                    ' elevation. Example: q0.Z = 12 ft on a level at 10 ft gives a vertical move
                    ' of 2 ft.
                    Dim moveVector As XYZ = New XYZ(.q0.X, .q0.Y, .q0.Z - level_1.ProjectElevation)
                    ElementTransformUtils.MoveElement(doc, fis.Id, moveVector)

                    ' --------------------------------------------------------------------------------------------
                    Dim t_orig As Location = fis.Location

                    ' --------------------------------------------------------------------------------------------
                    ' Calculer les 03 axes
                    ' --------------------------------------------------------------------------------------------
                    ' axis_x
                    Dim axisX As XYZ = .q0 - .p0
                    ' axis_y
                    Dim axisY As XYZ = axisX.CrossProduct(.q1 - .p0).Negate()
                    ' axis_z
                    Dim axisZ As XYZ = axisY.CrossProduct(axisX)

                    ' --------------------------------------------------------------------------------------------
                    ' OK
                    ' --------------------------------------------------------------------------------------------
                    MyTransform.BasisX = axisX
                    ' The X axis is q0 − p0, and the normal is the negated cross product of X with
                    ' q1 − p0; the third axis is normal × X. BasisY takes that third axis and
                    ' BasisZ the normal, which keeps the frame right-handed (X × BasisY points
                    ' along BasisZ). Example: p0 = (0,0,0), q0 = (1,0,0), q1 = (1,1,0) give X =
                    ' (1,0,0), BasisY = (0,−1,0), BasisZ = (0,0,−1).
                    MyTransform.BasisY = axisZ
                    MyTransform.BasisZ = axisY
                    ' The origin is q0, the same point the tee was moved to above.
                    MyTransform.Origin = pipeRolling.q0

                    ' Apply the original transform
                    CsTransformUtils.SetTransform(doc, fis, MyTransform)

                    ' Trouver le point le plus proche de la l'extremité du tuyau pipe1 à pipe1
                    Dim myConnector_1 As Connector = CsConnectorUtils.GetConnectorClosestTo(fis, .p0)
                    '
                    Dim StartCorrectionSpace As XYZ = myConnector_1.Origin - .p0
                    '
                    Dim VectorDirection As XYZ = .p01 - .p00
                    ' A 2 mm margin is stepped from p00 toward p01. Example: p00 = (0,0,0) and p01
                    ' = (10,0,0) ft give ActualStartpoint ≈ (0.00656,0,0) ft, because 2 mm is
                    ' about 0.00656 ft.
                    Dim ActualCorrectionSpace As Double = CsConvertUnitUtils.ConvertValueToInternalUnits(2, UnitDisplayType.Millimeters)
                    Dim ActualStartpoint As XYZ = .p00 + ActualCorrectionSpace * VectorDirection.Normalize
                    '
                    ' Vérifier si le té ne va pas à l'intérieur ou au-delà du tuyau
                    '
                    If Not CsGeometrieUtils.IsSameDirection(StartCorrectionSpace, .p01 - ActualStartpoint) Then
                        ' This branch runs when IsSameDirection finds that the offset from p0 to
                        ' the tee connector nearest p0 does not point the same way as the vector
                        ' from the margin point to p01. The command then fails and the transaction
                        ' is discarded with the tee in it.
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, "Pas assez d'espace pour décalager : Position du té va au-delà de l'extremité du Tuyau !...")
                        Return Result.Failed
                    End If

                    ' Mettre à jour le tuyau pipe1
                    TryCast(pipe_1.Location, LocationCurve).Curve = Line.CreateBound(.p0, myConnector_1.Origin)
                    ' Connecter le tuyau pipe_1 à fis
                    CsConnectorUtils.Connect(myConnector_1.Origin, pipe_1, fis)

                End With

                ' --------------------------------------------------------------------------------------------
                ' Dans le parcoure du segment : Ajouter un coude ayant : type_coude = Coude
                ' --------------------------------------------------------------------------------------------
                If (PipePreferencesUtils.GetPipeElbowsInGroupType(doc, _
                                                                  pipe_1.PipeType, _
                                                                  RoutingPreferenceRuleGroupType.Elbows, _
                                                                  CanBeUsedFor.Both_Size_Set).Count > 0) Then
                    ' The Elbows group query on pipe_1's type is run again here. When it finds
                    ' entries, the dialog's SymbolName replaces the tee key as the family-name
                    ' fragment searched next. When it finds none, the command fails inside the
                    ' transaction, which discards the tee already placed.
                    Te_Key_Type = SymbolName
                Else
                    '
                    ' Si le type de tuyau n'a pas de coude faire une alert message et annuler
                    '
                    message = "Décalage sur 2 Tuyaux, le premier sélectionné décaler sur le deuxième sélectionné avec 1 té 90°..." & vbCrLf & _
                              "Ne trouve pas de coude approprié pour ce type de tuyau..." & vbCrLf & _
                              "Charger dans ce document un coude approprié pour ce type de tuyau, et placez le dans les préférences de routage ..."
                    Return Result.Failed
                End If

                '
                ' Chercher un type de famille PipeFitting
                ' dont le nom de la famille contient : Te_Key_Type
                ' Et prendre le FirstOrDefault
                '
                Dim coude_NewFamilySymbol As FamilySymbol = (From e As FamilySymbol In New FilteredElementCollector(doc) _
                                                                .OfClass(GetType(FamilySymbol)) _
                                                                .OfCategory(BuiltInCategory.OST_PipeFitting)
                                                             Where e.Family.Name.Contains(Te_Key_Type)).FirstOrDefault


                ' --------------------------------------------------------------------------------------------
                ' Placer le deuxième coude
                ' --------------------------------------------------------------------------------------------
                With pipeRolling
                    ' Place a family instance at tranformed origin
                    Dim q1 As XYZ = New XYZ(.q1.X, .q1.Y, .q1.Z - level_1.ProjectElevation)
                    ' The same activation rule as for the tee applies before the elbow can be
                    ' placed.
                    If Not coude_NewFamilySymbol.IsActive Then
                        coude_NewFamilySymbol.Activate()
                        doc.Regenerate()
                    End If
                    ' Unlike the tee, the elbow is placed directly at q1 with the same
                    ' level-relative Z correction, then regenerated before its parameters are
                    ' written.
                    fis_coude = doc.Create _
                                   .NewFamilyInstance(q1, _
                                                      coude_NewFamilySymbol, _
                                                      level_1, _
                                                      Autodesk.Revit.DB.Structure.StructuralType.NonStructural)

                    ' --------------------------------------------------------------------------------------------
                    ' Regenrate
                    ' --------------------------------------------------------------------------------------------
                    doc.Regenerate()

                    ' --------------------------------------------------------------------------------------------
                    ' Setting parameters : diameter1, diameter2, diameters, angle, position
                    ' --------------------------------------------------------------------------------------------
                    If Not SetAngleAndDiameter(fis_coude, .Angle_2, .DiameterTo, .DiameterTo, RollingTypeElement.Elbow, ErrorMessage) Then
                        '
                        message = "Décalage sur 2 Tuyaux, le premier sélectionné décaler sur le deuxième sélectionné avec 1 té 90°..." & vbCrLf & _
                                  ErrorMessage
                        ' The elbow receives Angle_2 and DiameterTo for both diameter arguments,
                        ' so its "d" and "d1" parameters both end up at DiameterTo.
                        Return Result.Failed
                        '
                    End If
                    ' --------------------------------------------------------------------------------------------
                    ' --------------------------------------------------------------------------------------------
                    Dim t_orig As Location = fis_coude.Location

                    ' --------------------------------------------------------------------------------------------
                    ' Calculer les 03 axes
                    ' --------------------------------------------------------------------------------------------
                    ' axis_x
                    Dim axisX As XYZ = .q1 - .q0
                    ' axis_y
                    Dim axisY As XYZ = axisX.CrossProduct(.p1 - .q0)
                    ' axis_z
                    Dim axisZ As XYZ = axisY.CrossProduct(axisX)

                    ' --------------------------------------------------------------------------------------------
                    ' OK
                    ' --------------------------------------------------------------------------------------------
                    MyTransform.BasisX = axisX
                    ' The elbow frame is built the same way as the tee's: X = q1 − q0 and the
                    ' normal is X × (p1 − q0) without negation. BasisY again takes normal × X and
                    ' BasisZ takes the normal.
                    MyTransform.BasisY = axisZ
                    MyTransform.BasisZ = axisY
                    MyTransform.Origin = pipeRolling.q0

                    ' Apply the original transform
                    CsTransformUtils.SetTransform(doc, fis_coude, MyTransform)

                    ' Trouver le point le plus proche de la l'extremité du tuyau pipe_2 à fis_coude
                    Dim myConnector_2 As Connector = CsConnectorUtils.GetConnectorClosestTo(fis_coude, .p1)
                    ' Mettre à jour le tuyau pipe_2
                    TryCast(pipe_2.Location, LocationCurve).Curve = Line.CreateBound(.p1, myConnector_2.Origin)
                    ' Connecter le tuyau pipe_2 à fis_coude
                    CsConnectorUtils.Connect(myConnector_2.Origin, pipe_2, fis_coude)
                End With

                ' --------------------------------------------------------------------------------------------
                ' Test les parameters X1, X2 ans X3
                ' --------------------------------------------------------------------------------------------
                If (AsParameter_X(fis, RollingTypeElement.Fitting) And _
                    AsParameter_X(fis_coude, RollingTypeElement.Elbow)) = True Then
                    '
                    Dim ParameterLength_1 As Double = GetParameter_X(fis, RollingTypeElement.Fitting)
                    ' When both fittings expose their X parameters, the required space is the
                    ' tee's X2 plus the elbow's X1 plus a 5 mm allowance. Example: X2 = 0.2 ft and
                    ' X1 = 0.15 ft need 0.35 + 0.0164 ≈ 0.366 ft, so a SpaceOfRolling of 0.3 ft
                    ' fails. The If above uses And, which does not short-circuit, so both fittings
                    ' are checked.
                    Dim ParameterLength_2 As Double = GetParameter_X(fis_coude, RollingTypeElement.Elbow)
                    '
                    Dim Sum As Double = ParameterLength_1 + _
                                        ParameterLength_2 + _
                                        CsConvertUnitUtils.ConvertValueToInternalUnits(5, UnitDisplayType.Millimeters)
                    '
                    If pipeRolling.SpaceOfRolling < Sum Then
                        '
                        message = "Décalage sur 2 Tuyaux, le premier sélectionné décaler sur le deuxième sélectionné avec 1 té 90°..." & vbCrLf & _
                                  "Pas assez d'espace pour décalager : Espace du décalage !..."
                        Return Result.Failed
                        '
                    End If
                    '
                Else
                    '
                    If (pipeRolling.DiameterFrom * FactorForDiameter) + _
                       (pipeRolling.DiameterTo * FactorForDiameter) > pipeRolling.SpaceOfRolling Then
                        '
                        message = "Décalage sur 2 Tuyaux, le premier sélectionné décaler sur le deuxième sélectionné avec 1 té 90°..." & vbCrLf & _
                                  "Pas assez d'espace pour décalager : Espace du décalage !..."
                        ' This return is reached by the fallback check, used when either fitting
                        ' lacks X parameters, which scales each diameter by FactorForDiameter.
                        ' Example: DiameterFrom = DiameterTo = 0.1 ft needs 0.15 + 0.15 = 0.3 ft,
                        ' so a SpaceOfRolling of 0.25 ft ends here.
                        Return Result.Failed
                        '
                    End If
                    '
                End If

                ' --------------------------------------------------------------------------------------------
                ' Créer le tuyau de bypass au niveau du parametre de diamètre 1
                ' --------------------------------------------------------------------------------------------
                If (pipeRolling.EndPipeConnectedTo IsNot Nothing) Then
                    '
                    Dim EndConnector As Connector = pipeRolling.EndPipeConnectedTo
                    ' With an end connector available, a pipe of pipe_1's type on pipeLevelId_1
                    ' joins the tee connector nearest that connector to it, and its diameter is
                    ' set to DiameterFrom. The disconnect at the start of the transaction is what
                    ' freed this connector.
                    Dim fittingConnector As Connector = CsConnectorUtils.GetConnectorClosestTo(fis, EndConnector.Origin)

                    PointToString(EndConnector.Origin, UnitDisplayType.Millimeters)
                    PointToString(fittingConnector.Origin, UnitDisplayType.Millimeters)

                    Pipe.Create(doc, _
                                pipe_1.PipeType.Id, _
                                pipeLevelId_1, _
                                fittingConnector, _
                                EndConnector).Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM).Set(pipeRolling.DiameterFrom)

                Else
                    '
                    Dim Connector_ As Connector = CsConnectorUtils.GetConnectorClosestTo(fis, pipeRolling.p01)
                    '
                    Dim factor_1 As Double = CsConvertUnitUtils.ConvertValueToInternalUnits(1, UnitDisplayType.Millimeters)
                    ' Without an end connector, a pipe runs from the tee connector nearest p01 to
                    ' p01 only when the gap is at least 1 mm and points the same way as p00 → p01.
                    ' Example: a 0.5 mm gap creates no pipe.
                    Dim distance As Double = Connector_.Origin.DistanceTo(pipeRolling.p01)
                    Dim VectorDirection_1 As XYZ = pipeRolling.p01 - pipeRolling.p00
                    Dim VectorDirection_2 As XYZ = pipeRolling.p01 - Connector_.Origin

                    If distance >= factor_1 AndAlso _
                        CsGeometrieUtils.IsSameDirection(VectorDirection_1, VectorDirection_2) Then
                        Pipe.Create(doc, _
                                    pipe_1.PipeType.Id, _
                                    pipeLevelId_1, _
                                    Connector_, _
                                    pipeRolling.p01).Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM).Set(pipeRolling.DiameterFrom)

                    End If
                    '
                End If

                '
                With pipeRolling
                    ' The start connector is reconnected to its partner only when it is not
                    ' connected, a partner exists and IsEqual finds both origins at the same
                    ' position. The And here evaluates both operands.
                    If Not .StartPipeConnector.IsConnected And _
                       (.StartPipeConnectedTo IsNot Nothing) Then
                        If CsGeometrieUtils.IsEqual(.StartPipeConnector.Origin, .StartPipeConnectedTo.Origin) = True Then
                            .StartPipeConnector.ConnectTo(.StartPipeConnectedTo)
                        End If
                    End If
                End With

                ' --------------------------------------------------------------------------------------------
                ' Conecter le té et le coude
                ' --------------------------------------------------------------------------------------------

                ' --------------------------------------------------------------------------------------------
                ' Trouver les ports proches des deux raccords
                ' --------------------------------------------------------------------------------------------
                Dim firstConnector2 As Connector = CsConnectorUtils.GetConnectorClosestTo(fis, pipeRolling.q1)
                ' The tee connector nearest q1 and the elbow connector nearest q0 form the pair
                ' that links the two fittings. When their origins differ, the bridging pipe takes
                ' pipe_1's type, pipeLevelId_1 and DiameterTo.
                Dim secondConnector2 As Connector = CsConnectorUtils.GetConnectorClosestTo(fis_coude, pipeRolling.q0)

                ' Si aya deux ports ont même position : Les connecter
                If CsGeometrieUtils.IsEqual(firstConnector2.Origin, secondConnector2.Origin) Then
                    firstConnector2.ConnectTo(secondConnector2)
                Else
                    ' Sinon Dessiner un tuyau de connection
                    Pipe.Create(doc, _
                                pipe_1.PipeType.Id, _
                                pipeLevelId_1, _
                                firstConnector2, _
                                secondConnector2).Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM).Set(pipeRolling.DiameterTo)
                End If

                ' Commit is reached only after every placement, check and connection above has
                ' succeeded, and it is the only point where the changes are kept.
                tx.Commit()

            Catch e As Exception
                '
                ' In the event a failure occurs, roll back the transaction
                ' to ensure that no intermediate command modifications are
                ' in the document:
                '
                tx.RollBack()

                ' Any exception from the calls in the Try arrives here after the rollback; its
                ' text is shown in a dialog and Failed is returned without filling message.
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, e.Message)
                Return Result.Failed

            End Try
        End Using

        ' --------------------------------------------------------------------------------------------
        Return Result.Succeeded

    End Function

    ''' <summary>
    ''' Availability depends only on the active document. The command is enabled in project
    ''' documents and disabled in family documents or when no document is open; selectedCategories
    ''' is not consulted.
    ''' </summary>
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, _
                                       ByVal selectedCategories As CategorySet) _
                                       As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' --------------------------------------------------------------------------------------------
        ' Si non FamilyDocument
        ' --------------------------------------------------------------------------------------------
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        End If

        Return False

    End Function

    ''' <summary>
    ''' Returns 90 when the fitting has no "Angle" parameter, the parameter's stored AsDouble value
    ''' when StartAngle is 0, and StartAngle itself otherwise. Example: StartAngle = 45 on a fitting
    ''' that has the parameter returns 45.
    ''' </summary>
    Private Function GetStartAngle(ByVal fis As FamilyInstance, _
                                   ByVal StartAngle As Double) As Double
        ' --------------------------------------------------------------------------------------------
        Dim AngleParameter As Autodesk.Revit.DB.Parameter = fis.LookupParameter("Angle")
        ' --------------------------------------------------------------------------------------------
        If AngleParameter Is Nothing Then
            Return 90
        Else
            If StartAngle = 0 Then
                Return AngleParameter.AsDouble
            Else
                Return StartAngle
            End If
        End If

    End Function

    ''' <summary>
    ''' Writes the angle and diameter parameters of a placed fitting. Each parameter is looked up by
    ''' name, and any the family does not have is skipped. The angle is converted from degrees to
    ''' radians: 90 becomes π/2 ≈ 1.5708. The function returns True once the writes are done; an
    ''' exception from a Set call propagates to the caller's Catch.
    ''' </summary>
    Private Function SetAngleAndDiameter(ByVal fis As FamilyInstance, _
                                         ByVal AngleInDegree As Double, _
                                         ByVal d1 As Double, _
                                         ByVal d2 As Double, _
                                         ByVal RollingType As CsRollingEnumerators.RollingTypeElement, _
                                         ByRef ErrorMessage As String) As Boolean
        ' --------------------------------------------------------------------------------------------
        Dim famInst As FamilyInstance = fis

        Dim AngleParam As Autodesk.Revit.DB.Parameter = famInst.LookupParameter("Angle")
        ' --------------------------------------------------------------------------------------------
        If AngleParam IsNot Nothing Then
            If Not AngleParam.IsReadOnly Then
                ' The angle is written only when the parameter is not read-only.
                famInst.LookupParameter("Angle").Set(AngleInDegree * Math.PI / 180)
            End If
        End If

        Select Case RollingType
            ' For an elbow, "d" and "d1" both take d1, so the elbow carries a single diameter.
            Case CsRollingEnumerators.RollingTypeElement.Elbow

                If famInst.LookupParameter("d") IsNot Nothing Then
                    famInst.LookupParameter("d").Set(d1)
                End If

                If famInst.LookupParameter("d1") IsNot Nothing Then
                    famInst.LookupParameter("d1").Set(d1)
                End If

            Case CsRollingEnumerators.RollingTypeElement.Fitting

                ' For a fitting that has a "d" parameter, "d" takes d1 and "d1" takes d2.
                If famInst.LookupParameter("d") IsNot Nothing Then
                    famInst.LookupParameter("d").Set(d1)

                    If famInst.LookupParameter("d1") IsNot Nothing Then
                        famInst.LookupParameter("d1").Set(d2)
                    End If

                Else
                    ' For a fitting without "d", "d1" and "d3" take d1 and "d2" takes d2. Example:
                    ' d1 = 0.1 ft and d2 = 0.05 ft set d1 = 0.1, d2 = 0.05 and d3 = 0.1.
                    If famInst.LookupParameter("d1") IsNot Nothing Then
                        famInst.LookupParameter("d1").Set(d1)
                    End If

                    If famInst.LookupParameter("d2") IsNot Nothing Then
                        famInst.LookupParameter("d2").Set(d2)
                    End If

                    If famInst.LookupParameter("d3") IsNot Nothing Then
                        famInst.LookupParameter("d3").Set(d1)
                    End If
                    '
                End If

        End Select
        ' --------------------------------------------------------------------------------------------
        famInst = Nothing
        ' --------------------------------------------------------------------------------------------
        Return True
    End Function

    ''' <summary>
    ''' Tells whether a fitting exposes the X parameters the space check needs: X1 and X2 for an
    ''' elbow, and X1, X2 and X3 for a fitting. Any other RollingType falls out of the Select and
    ''' returns the Boolean default, False.
    ''' </summary>
    Private Function AsParameter_X(ByVal fis As FamilyInstance, _
                                   ByVal RollingType As CsRollingEnumerators.RollingTypeElement) As Boolean
        ' --------------------------------------------------------------------------------------------
        Select Case RollingType
            Case CsRollingEnumerators.RollingTypeElement.Elbow
                Return (fis.LookupParameter("X1") IsNot Nothing) And (fis.LookupParameter("X2") IsNot Nothing)
            Case CsRollingEnumerators.RollingTypeElement.Fitting
                Return (fis.LookupParameter("X1") IsNot Nothing) And (fis.LookupParameter("X2") IsNot Nothing) And (fis.LookupParameter("X3") IsNot Nothing)
        End Select

    End Function

    ''' <summary>
    ''' Reads the length used in the space check: X1 for an elbow and X2 for a fitting. When the
    ''' parameter is missing, or for any other RollingType, the function ends without a Return and
    ''' yields the Double default, 0.
    ''' </summary>
    Private Function GetParameter_X(ByVal fis As FamilyInstance, _
                                    ByVal RollingType As CsRollingEnumerators.RollingTypeElement) As Double
        ' --------------------------------------------------------------------------------------------
        Select Case RollingType
            Case CsRollingEnumerators.RollingTypeElement.Elbow

                If (fis.LookupParameter("X1") IsNot Nothing) Then
                    Return fis.LookupParameter("X1").AsDouble
                End If

            Case CsRollingEnumerators.RollingTypeElement.Fitting

                If (fis.LookupParameter("X2") IsNot Nothing) Then
                    Return fis.LookupParameter("X2").AsDouble
                End If

        End Select
        ' --------------------------------------------------------------------------------------------
    End Function

End Class
