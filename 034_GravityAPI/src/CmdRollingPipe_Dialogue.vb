' Builds a rolling offset in Revit that joins two picked pipes with two elbows. The user picks the
' first and second pipe, then a dialog returns a placement option, an elbow symbol name and an
' elbow angle, and the command builds the fittings inside one transaction. Execute drives the
' whole sequence, and CsPipeRollingsCreator computes the points, angles and diameters before the
' model is changed. GetStartAngle, SetAngleAndDiameter and CtrlElbow are called only inside that
' transaction, after an elbow instance exists. Text comparison mode makes the `=` comparison of
' elbow keys with the chosen symbol name case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports System.IO
Imports System.Reflection.Emit
Imports System.Security.Cryptography
Imports System.Windows.Controls
Imports System.Windows.Forms.ListViewItem
Imports System.Windows.Markup
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Architecture
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.DB.Structure
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common
Imports Gravity.API.RoutingPreference.Tools
Imports GSDB = Gravity.API.Settings.DatabaseSettings
Imports GSL = Gravity.API.Settings.LanguageSettings
Imports GSS = Gravity.API.Settings.ServerSettings
Imports GSU = Gravity.API.Settings.UserSettings
Imports PXO = Gravity.API.Settings.ProgramsPaths
Imports RSC = Gravity.API.RoutingPreference.Tools.PipePreferencesUtils

''' <summary>
''' Dégauchi de 2 tuyaux, le premier tuyau sélectionné est dégauchi sur le second tuyau sélectionné avec deux coudes,
''' et ouvre un dialogue permettant de créer un nouveau type de tuyau, et de changer le diamètre du premier tuyau sélectionné avec le nouveau type de tuyau créé.
''' </summary>
<Transaction(TransactionMode.Manual)>
Public Class CmdRollingPipe_Dialogue : Implements IExternalCommand, IExternalCommandAvailability
    Const _prompt As String = ""

    ''' <summary>
    ''' Returns Cancelled when the user escapes either pick or picks a non-pipe. Returns Failed,
    ''' with a French explanation in message, for a duplicate pick, an impossible geometry, a
    ''' missing elbow or an elbow that cannot be oriented. Returns Succeeded only after the
    ''' transaction commits. The picks, the routing lookups and the geometry calculation all run
    ''' before the transaction starts.
    ''' </summary>
    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        'Retrieve applications and documents
        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim App As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
        Dim doc As Document = uiDoc.Document

        Dim Elm_1, Elm_2 As Element
        Dim pipe1, pipe2 As Pipe
        Dim ErrorMessage As String = String.Empty
        ' Default elbow angle in degrees; it is shown in the dialog and replaced by the user's
        ' value when the dialog returns OK.
        Dim Angle As Double = 45

        'Seclt & Validate first obj
        Dim pref_1 As Autodesk.Revit.DB.Reference
        Try
            ' PickObject throws OperationCanceledException when the user presses Escape, and the
            ' Catch below turns that into a cancelled result instead of an error.
            pref_1 = uiDoc.Selection.PickObject(ObjectType.Element,
                                                New PipeSelectionFilter(),
                                                "Sélectionnez le premier tuyau...")
            If pref_1 Is Nothing Then
                Return Result.Cancelled
            End If

            Dim etr_1 As XYZ = pref_1.GlobalPoint
            Dim ptr_1 = CsGeometrieUtils.PointToString(etr_1, UnitDisplayType.Imperial)
            Elm_1 = doc.GetElement(pref_1.ElementId)
            ' Only pipe curves are accepted; a pick in any other category ends the command as
            ' cancelled rather than failed.
            If Elm_1.Category.Id.Value = BuiltInCategory.OST_PipeCurves Then
                pipe1 = Elm_1
            Else
                Return Result.Cancelled
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        'Seclt & Validate two obj
        Dim pref_2 As Autodesk.Revit.DB.Reference
        Try
            pref_2 = uiDoc.Selection.PickObject(ObjectType.Element,
                                                New PipeSelectionFilter(),
                                                "Sélectionnez le second tuyau...")
            If pref_2 Is Nothing Then
                Return Result.Cancelled
            End If

            Dim etr_2 As XYZ = pref_2.GlobalPoint
            Dim ptr = CsGeometrieUtils.PointToString(etr_2, UnitDisplayType.Imperial)
            Elm_2 = doc.GetElement(pref_2.ElementId)

            If Elm_2.Category.Id.Value = BuiltInCategory.OST_PipeCurves Then
                pipe2 = Elm_2
                ' Picking the same pipe twice is rejected with a failure message; the ids are
                ' compared by their integer value.
                If pipe1.Id.IntegerValue = pipe2.Id.IntegerValue Then
                    message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 2 coudes, et ouvre un dialogue..." & vbCrLf &
                    "Le second tuyau ne doit pas être le même que le premier !..."
                    Return Autodesk.Revit.UI.Result.Failed
                End If
            Else
                Return Result.Cancelled
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        Dim elbowChangeType As RoutingPreference.Tools.ChangeElbowType = RoutingPreference.Tools.ChangeElbowType.None

        'Recherche des coudes existants dans le document en fonction de la categorie du tuyau...
        Dim RoutingCreator As New RoutingPreference.Tools.RoutingPreferenceConstructor(doc)
        Dim PipeSegments = RoutingCreator.Segments
        Dim PipeFittings = RoutingCreator.Fittings
        Dim PipeMaterials = RoutingCreator.Materials
        Dim PipeSchedules = RoutingCreator.PipeSchedules
        Dim PipeTypes = RoutingCreator.PipeTypes

        Dim ListOfPipeType As List(Of RoutingPreference.Tools.PipeTypeItem) = RoutingPreference.Tools.PipePreferencesUtils.ListPipesType(doc, PipeTypes)

        'Pour le type de la tuyauterie sélectionnée
        Dim ListPipeElbow As List(Of PipeElbowItem) = Nothing
        ' When the document holds no pipe types, ListPipeElbow stays Nothing and the dialog
        ' receives Nothing as its elbow list.
        If PipeTypes.Count > 0 Then
            ListPipeElbow = RoutingPreference.Tools.PipePreferencesUtils.GetPipeElbowsInGroupType(doc, pipe1.PipeType,
                                                                                             RoutingPreferenceRuleGroupType.Elbows,
                                                                                             RoutingPreference.Tools.CanBeUsedFor.Rolling)

        End If

        'Creation des variables
        Dim PipeTypeName As String = String.Empty
        Dim SymbolName As String = String.Empty
        Dim AngleElbow As Double = Angle
        Dim TypePlacement As CsRollingEnumerators.MustControl = CsRollingEnumerators.MustControl.None
        Dim RollingTypePlacement As CsRollingEnumerators.RollingTypePlacement = CsRollingEnumerators.RollingTypePlacement.DownToUp


        'Dialogue...
        Dim _rollingOffset_Dialogue As New CFRollingOffset_Dialogue(uiApp.Application.VersionNumber)
        ' The dialog is primed with the document, the pipe types, the elbows usable for rolling in
        ' the first pipe's type and default values; its properties are read back after it closes.
        _rollingOffset_Dialogue.Doc = doc
        _rollingOffset_Dialogue.PipeTypes = PipeTypes
        _rollingOffset_Dialogue.ListPipeTypes = ListOfPipeType
        _rollingOffset_Dialogue.ListPipeElbow = ListPipeElbow
        _rollingOffset_Dialogue.ChangeElbowType = elbowChangeType
        _rollingOffset_Dialogue.CheckedIndex = 0
        _rollingOffset_Dialogue.PipeTypeName = PipeTypeName
        _rollingOffset_Dialogue.PipeType = pipe1.PipeType
        _rollingOffset_Dialogue.AngleElbow = AngleElbow
        _rollingOffset_Dialogue.SymbolName = SymbolName

        Dim WndHandle = uiApp.MainWindowHandle
        ' The dialog is parented to the Revit main window handle so that it stays modal in front
        ' of Revit.
        _rollingOffset_Dialogue.ShowDialog(New WIN.Common.WindowHandle(WndHandle))
        ' A dialog result other than OK or Cancel falls through with the default placement, an
        ' empty symbol name and the 45 degree angle.
        Select Case _rollingOffset_Dialogue.DialogResult
            Case System.Windows.Forms.DialogResult.OK
                ' Option 0 maps to ElbowAfterAfter with UpToDown, and option 1 maps to
                ' ElbowBeforeBefore with DownToUp. Any other index keeps the defaults None and
                ' DownToUp.
                Select Case _rollingOffset_Dialogue.CheckedIndex
                    Case 0
                        TypePlacement = CsRollingEnumerators.MustControl.ElbowAfterAfter
                        RollingTypePlacement = CsRollingEnumerators.RollingTypePlacement.UpToDown ' *0*
                    Case 1
                        TypePlacement = CsRollingEnumerators.MustControl.ElbowBeforeBefore
                        RollingTypePlacement = CsRollingEnumerators.RollingTypePlacement.DownToUp ' *3*
                End Select
                PipeTypeName = _rollingOffset_Dialogue.PipeTypeName
                SymbolName = _rollingOffset_Dialogue.SymbolName
                AngleElbow = _rollingOffset_Dialogue.AngleElbow
            Case System.Windows.Forms.DialogResult.Cancel
                Return Result.Cancelled
        End Select
        _rollingOffset_Dialogue = Nothing

        'GEOMETRIE PAR CALCULE...
        Dim RollingCreator As New CsPipeRollingsCreator(pipe1, pipe2, CsRollingEnumerators.TypeRolling.RollingOffset, CsRollingEnumerators.RollingTypeElement.ProducesElbow)
        With RollingCreator
            .TypePlacement = RollingTypePlacement
            .Picked_1 = pref_1.GlobalPoint
            .Picked_2 = pref_2.GlobalPoint
            .MustControl = TypePlacement
            ' Both elbows use the same angle chosen in the dialog.
            .Angle_1 = AngleElbow
            .Angle_2 = AngleElbow

            .CalculeGeometric()
            ' When the calculation rejects the configuration, the creator's own Message is
            ' appended to the command's failure text.
            If .AsConditionForContinue = False Then
                message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 2 coudes, et ouvre un dialogue..." & vbCrLf &
                    .Message
                Return Autodesk.Revit.UI.Result.Failed
            Else
                Dim PipeCon1 = CsConnectorUtils.GetListOfPipeConnectors(pipe1, .InversePipe)
                Dim PipeCon2 = CsConnectorUtils.GetListOfPipeConnectors(pipe2, .InversePipe)
            End If
        End With

        Dim msg As String = String.Empty

        'End Coude
        Dim ElbowPipeType As FamilySymbol = Nothing
        Dim elbow_1 As PipeElbowItem = Nothing

        ' The elbow list is read again here without the PipeTypes guard. An empty list means the
        ' first pipe's routing preferences offer no elbow usable for rolling, and the command
        ' fails with instructions to load one.
        Dim ListelbowInPipeType As List(Of PipeElbowItem) = RoutingPreference.Tools.PipePreferencesUtils.GetPipeElbowsInGroupType(doc, pipe1.PipeType,
                                                                                             RoutingPreferenceRuleGroupType.Elbows,
                                                                                             RoutingPreference.Tools.CanBeUsedFor.Rolling)

        If ListelbowInPipeType.Count > 0 Then
            Dim fname As String = ListelbowInPipeType(0).Key
            ' Matches the dialog's SymbolName case-insensitively under Option Compare Text. If no
            ' key matches, elbow_1 and ElbowPipeType both stay Nothing.
            elbow_1 = ListelbowInPipeType.Find(Function(x) x.Key = SymbolName)
            If Not elbow_1 Is Nothing Then
                ' Takes the first pipe fitting symbol whose family name equals the key.
                ' String.Equals is ordinal, so case matters here, unlike the comparison above.
                ElbowPipeType = New FilteredElementCollector(doc) _
                                .OfClass(GetType(FamilySymbol)) _
                                .OfCategory(BuiltInCategory.OST_PipeFitting) _
                                .Cast(Of FamilySymbol) _
                                .Where(Function(f) f.Family.Name.Equals(elbow_1.Key)).FirstOrDefault
            End If

        Else
            message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 2 coudes, et ouvre un dialogue..." & vbCrLf &
                "Ne trouve pas de coude approprié pour ce type de tuyau..." & vbCrLf &
                "Charger dans ce document un coude approprié pour ce type de tuyau, et placez le dans les préférences de routage ..."
            Return Autodesk.Revit.UI.Result.Failed
        End If

        ' Falls back to GetPipeFirstElbow for the first pipe when no symbol matched the dialog's
        ' choice.
        Dim elbowSymbol = If(ElbowPipeType IsNot Nothing, ElbowPipeType,
                    RoutingPreference.Tools.PipePreferencesUtils.GetPipeFirstElbow(doc, pipe1))

        If elbowSymbol Is Nothing Then
            message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 2 coudes, et ouvre un dialogue..." & vbCrLf &
                "Ne trouve pas de coude pour ce type de tuyau..." & vbCrLf &
                "Charger dans ce document un coude approprié pour ce type de tuyau, et placez le dans les préférences de routage !."
            Return Autodesk.Revit.UI.Result.Failed
        End If

        ' Both pipes' levels are resolved, but the elbows and any connecting pipe are placed on
        ' the first pipe's level.
        Dim LevelId_1 As ElementId = CsGeometrieUtils.GetPipeLevelId(pipe1)
        Dim LevelId_2 As ElementId = CsGeometrieUtils.GetPipeLevelId(pipe2)

        Dim Elt_1 As Level = TryCast(pipe1.Document.GetElement(LevelId_1), Level)
        Dim Elt_2 As Level = TryCast(pipe1.Document.GetElement(LevelId_2), Level)

        Dim Elvat_1 = CsConvertUnitUtils.ConvertValueFromInternalUnits(Elt_1.Elevation, UnitDisplayType.Metric)
        Dim Elvat_2 = CsConvertUnitUtils.ConvertValueFromInternalUnits(Elt_2.Elevation, UnitDisplayType.Metric)

        Dim Lo_1 = pipe1.LevelOffset
        Dim Lo_2 = pipe2.LevelOffset

        Dim OffSet_1 = CsConvertUnitUtils.ConvertValueFromInternalUnits(pipe1.LevelOffset, UnitDisplayType.Metric)
        Dim OffSet_2 = CsConvertUnitUtils.ConvertValueFromInternalUnits(pipe2.LevelOffset, UnitDisplayType.Metric)

        Dim RefLevel_1 As Level = pipe1.ReferenceLevel
        Dim RefLevel_2 As Level = pipe2.ReferenceLevel

        ' An exception inside the block rolls back and shows its message. Returning Failed from
        ' inside also leaves the Using block, and disposing a started but uncommitted Transaction
        ' discards its changes.
        Using trans As New Transaction(doc)
            Try
                trans.Start("Rolling Offset Elbow Dialogue")

                Dim newTransfo As Transform = Transform.Identity
                newTransfo = Transform.Identity

                With RollingCreator

                    ' A FamilySymbol must be active before an instance of it can be placed, and
                    ' the regeneration applies the activation.
                    If Not elbowSymbol.IsActive Then
                        elbowSymbol.Activate()
                        doc.Regenerate()
                    End If
                    ' The first elbow is created at the origin; it is moved and oriented only
                    ' after its angle and diameter are set.
                    Dim fis As FamilyInstance = doc.Create.NewFamilyInstance(XYZ.Zero, elbowSymbol, Elt_1, StructuralType.NonStructural)
                    Dim t = TryCast(fis.Location, LocationPoint).Point.XyzToString(UnitDisplayType.Metric)
                    doc.Regenerate()
                    ' Recalculates the rolling with the elbow's start angle. With AngleElbow 45
                    ' the start angle is 45. With AngleElbow 0 it is the family's current Angle in
                    ' degrees. With no Angle parameter it is 90.
                    RollingCreator.CalculRolling(GetStartAngle(fis, AngleElbow), AngleElbow)

                    If Not SetAngleAndDiameter(fis, .Angle_1, .DiameterFrom, ErrorMessage) Then
                        message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 2 coudes, et ouvre un dialogue..." & vbCrLf &
                                ErrorMessage
                        Return Autodesk.Revit.UI.Result.Failed
                    End If

                    ' Moves the elbow by .q0, with the Z component reduced by the ProjectElevation
                    ' of the level the instance was created on.
                    Dim mvtv0 = New XYZ(.q0.X, .q0.Y, .q0.Z - Elt_1.ProjectElevation)
                    ElementTransformUtils.MoveElement(doc, fis.Id, mvtv0)

                    Dim fisLocation = fis.Location

                    ' Builds the elbow frame from three points. BasisX runs from .p0 to .q0,
                    ' BasisZ is BasisX crossed with (.q1 − .p0), and BasisY is BasisZ crossed with
                    ' BasisX, which gives a right-handed frame. For example, q0 − p0 = (1,0,0) and
                    ' q1 − p0 = (1,1,0) give BasisZ (0,0,1) and BasisY (0,1,0). If the three
                    ' points are collinear, the cross products are zero.
                    Dim Vector_1_0 = .q0 - .p0
                    Dim Vector_2_0 = Vector_1_0.CrossProduct(.q1 - .p0)
                    Dim Vector_3_0 = Vector_2_0.CrossProduct(Vector_1_0)

                    newTransfo.BasisX = Vector_1_0
                    newTransfo.BasisY = Vector_3_0
                    newTransfo.BasisZ = Vector_2_0
                    newTransfo.Origin = RollingCreator.q0

                    CsTransformUtils.SetTransform(doc, fis, newTransfo)

                    Dim ConInDirectionV2 As Connector = Nothing
                    ' CtrlElbow may rotate the elbow about its own X axis until one connector
                    ' faces along .v2; if no tried orientation fits, the command fails.
                    If Not CtrlElbow(doc, fis, RollingCreator, ConInDirectionV2, ErrorMessage) Then
                        message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 2 coudes, et ouvre un dialogue..." & vbCrLf &
                                ErrorMessage
                        Return Autodesk.Revit.UI.Result.Failed
                    End If

                    ' The first pipe is shortened so that it ends at the elbow connector nearest
                    ' .p0, and it is then joined to that connector.
                    Dim ConRo0 = CsConnectorUtils.GetConnectorClosestTo(fis, .p0)

                    Dim PipeLine_0 As LocationCurve = TryCast(pipe1.Location, LocationCurve)
                    PipeLine_0.Curve = Line.CreateBound(.p0, ConRo0.Origin) ' coupé le kopi de tuyau

                    CsConnectorUtils.Connect(ConRo0.Origin, pipe1, fis)

                    Dim mvtv1 = New XYZ(.q1.X, .q1.Y, .q1.Z - Elt_1.ProjectElevation)

                    ' The second elbow is created directly at its Z-adjusted position, unlike the
                    ' first, and receives the target diameter .DiameterTo.
                    Dim fis1 As FamilyInstance = doc.Create.NewFamilyInstance(mvtv1, elbowSymbol, Elt_1, StructuralType.NonStructural)
                    doc.Regenerate()

                    If Not SetAngleAndDiameter(fis1, .Angle_2, .DiameterTo, ErrorMessage) Then
                        message = "Dégauchi de 2 Tuyaux, le premier sélectionné dégauchi sur le deuxième sélectionné avec 2 coudes, et ouvre un dialogue..." & vbCrLf &
                            ErrorMessage
                        Return Autodesk.Revit.UI.Result.Failed
                    End If

                    Dim fis1Location = fis1.Location

                    ' Uses the same frame construction as the first elbow, seen from the other
                    ' end: BasisX runs from .p1 to .q1, and BasisZ is that vector crossed with
                    ' (.q0 − .p1).
                    Dim Vector_1_1 = .q1 - .p1
                    Dim Vector_2_1 = Vector_1_1.CrossProduct(.q0 - .p1)
                    Dim Vector_3_1 = Vector_2_1.CrossProduct(Vector_1_1)

                    newTransfo.BasisX = Vector_1_1
                    newTransfo.BasisY = Vector_3_1
                    newTransfo.BasisZ = Vector_2_1
                    newTransfo.Origin = RollingCreator.q0

                    CsTransformUtils.SetTransform(doc, fis1, newTransfo)

                    ' The second pipe is trimmed to the elbow connector nearest .p1 and joined
                    ' there.
                    Dim Connector_2 As Connector = CsConnectorUtils.GetConnectorClosestTo(fis1, .p1)

                    Dim PipeLine_1 As LocationCurve = TryCast(pipe2.Location, LocationCurve)
                    PipeLine_1.Curve = Line.CreateBound(.p1, Connector_2.Origin) ' coupé le kopi de tuyau
                    CsConnectorUtils.Connect(Connector_2.Origin, pipe2, fis1)

                    Dim ConRo1 = CsConnectorUtils.GetConnectorClosestTo(fis, .q1)
                    Dim ConRo3 = CsConnectorUtils.GetConnectorClosestTo(fis1, .q0)

                    ' If the facing connectors of the two elbows coincide, they connect directly.
                    ' Otherwise a pipe of the first pipe's type, with the start diameter, is
                    ' created between them on the first pipe's level.
                    If CsGeometrieUtils.IsEqual(ConRo1.Origin, ConRo3.Origin) Then
                        ConRo1.ConnectTo(ConRo3)
                    Else
                        Dim newpipe = Pipe.Create(doc, pipe1.PipeType.Id, LevelId_1, ConRo1, ConRo3)
                        newpipe.Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM).Set(.DiameterFrom)
                    End If
                End With

                trans.Commit()
            Catch ex As Exception
                trans.RollBack()
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                Return Result.Failed
            End Try
        End Using

        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Enables the command only when a document is open and that document is a project rather than
    ''' a family.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument Is Nothing Then
            Return False
        End If
        Return applicationData.ActiveUIDocument.Document.IsFamilyDocument = False
    End Function

    ''' <summary>
    ''' Returns the start angle in degrees. It returns 90 when the instance has no Angle parameter.
    ''' When StartAngle is 0, it returns the parameter's radians converted to degrees (0.7854 gives
    ''' 45). Otherwise it returns StartAngle unchanged.
    ''' </summary>
    Private Function GetStartAngle(fis As FamilyInstance, StartAngle As Double) As Double
        Dim angleParam As Autodesk.Revit.DB.Parameter
        angleParam = fis.LookupParameter("Angle")
        If angleParam Is Nothing Then
            Return 90.0
        End If
        If StartAngle = 0 Then
            Return angleParam.AsDouble * 180 / Math.PI
        End If
        Return StartAngle
    End Function

    ''' <summary>
    ''' Writes the elbow angle, converted from degrees to radians (45 gives about 0.7854), when an
    ''' editable Angle parameter exists. Writes the same diameter value, unchanged, to each diameter
    ''' parameter CsParameterLookup finds for indices -1, 1 and 2. Missing parameters are skipped,
    ''' True is returned on every path, and ErrorMessage is never written.
    ''' </summary>
    Private Function SetAngleAndDiameter(ByVal fis As FamilyInstance, AngleInDegree As Double, DiameterInmm As Double, ByRef ErrorMessage As String) As Boolean
        Dim DiamParam As Autodesk.Revit.DB.Parameter = Nothing
        Dim AngleParam As Autodesk.Revit.DB.Parameter = Nothing

        With fis
            AngleParam = .LookupParameter("Angle")
            If Not AngleParam Is Nothing Then
                If Not AngleParam.IsReadOnly Then
                    .LookupParameter("Angle").Set(AngleInDegree * Math.PI / 180)
                End If
            End If

            DiamParam = CsParameterLookup.FindDiameterParameter(fis, -1)
            If Not DiamParam Is Nothing Then
                DiamParam.Set(DiameterInmm)
            End If

            DiamParam = CsParameterLookup.FindDiameterParameter(fis, 1)
            If Not DiamParam Is Nothing Then
                DiamParam.Set(DiameterInmm)
            End If

            DiamParam = CsParameterLookup.FindDiameterParameter(fis, 2)
            If Not DiamParam Is Nothing Then
                DiamParam.Set(DiameterInmm)
            End If
        End With
        Return True
    End Function

    ''' <summary>
    ''' Looks for the elbow connector whose BasisZ matches the normalized .v2 within 0.000001,
    ''' checking the connector nearest .q0 first and then the one nearest .q1. If neither matches
    ''' and both exist, it keeps the connector nearest .q1 and tests it after a 90 and then a 180
    ''' degree turn, so three orientations are tried. The matched connector is returned through
    ''' ConInDirectionV2, and ErrorMessage is set only on failure.
    ''' </summary>
    Private Function CtrlElbow(doc As Document, Elbow As FamilyInstance, RollingCreator As CsPipeRollingsCreator, ByRef ConInDirectionV2 As Connector, ByRef ErrorMessage As String) As Boolean
        Dim Ctrl As Boolean
        Dim ConRo0 = CsConnectorUtils.GetConnectorClosestTo(Elbow, RollingCreator.q0)
        Dim ConRo1 = CsConnectorUtils.GetConnectorClosestTo(Elbow, RollingCreator.q1)
        Dim Normalised = RollingCreator.v2.Normalize

        If Not ConRo0 Is Nothing AndAlso Normalised.IsAlmostEqualTo(ConRo0.CoordinateSystem.BasisZ, 0.000001) Then
            ConInDirectionV2 = ConRo0
            Ctrl = True
        End If

        If Not ConRo1 Is Nothing AndAlso Ctrl = False AndAlso Normalised.IsAlmostEqualTo(ConRo1.CoordinateSystem.BasisZ, 0.000001) Then
            ConInDirectionV2 = ConRo1
            Ctrl = True
        End If

        If Not Ctrl And Not ConRo0 Is Nothing And Not ConRo1 Is Nothing Then
            If Not ConRo0 Is Nothing Then ConInDirectionV2 = ConRo0
            ' When both connectors exist, this second assignment wins, so the rotation checks
            ' always use the connector nearest .q1.
            If Not ConRo1 Is Nothing Then ConInDirectionV2 = ConRo1
            Dim axe = TryCast(Elbow.Location, LocationPoint)
            ' The rotation axis runs along the elbow's X direction through its location point, so
            ' that point stays fixed while the elbow turns.
            Dim axisLine = Line.CreateBound(axe.Point, axe.Point + Elbow.GetTransform.BasisX)
            If Not Ctrl Then
                ElementTransformUtils.RotateElement(doc, Elbow.Id, axisLine, CsConvertUnitUtils.ConvertDegreeToRadian(90))
                Ctrl = Normalised.IsAlmostEqualTo(ConInDirectionV2.CoordinateSystem.BasisZ, 0.000001)
                If Not Ctrl Then
                    ' The second rotation adds another 90 degrees, leaving the elbow at 180
                    ' degrees from its starting orientation when this check also fails.
                    ElementTransformUtils.RotateElement(doc, Elbow.Id, axisLine, CsConvertUnitUtils.ConvertDegreeToRadian(90))
                    Ctrl = Normalised.IsAlmostEqualTo(ConInDirectionV2.CoordinateSystem.BasisZ, 0.000001)
                End If

            End If
        End If

        If Not Ctrl Then
            ErrorMessage = "Gravity n'a pas pu déterminer la position du coude ou l'angle du dégauchi !"
        End If
        Return Ctrl
    End Function

End Class
