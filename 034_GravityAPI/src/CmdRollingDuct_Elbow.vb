' Revit external command that joins two picked ducts with a rolling offset made of two elbow
' fittings. Execute collects both ducts and an angle from a modal dialog. It then lets
' CsDuctRollingsCreator compute the offset points p0, q0, p1 and q1, the elbow angles and the
' diameters. Inside one transaction it places, sizes and orients each elbow, redraws each duct to
' meet its elbow, and joins the two elbows. SetAngleAndDiameter writes the computed values onto
' each elbow, and CtrlDuctElbow checks the first elbow's orientation against the creator's v2
' vector and corrects it by rotation. Failures set message and return Failed, while Esc during
' picking or closing the dialog returns Cancelled.
Imports System.Windows.Interop

Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit
Imports UIFramework

Imports Gravity.API.Common

Imports system
Imports Gravity.API.UI.Common
Imports System.Linq
Imports Autodesk.Revit.Exceptions
Imports Autodesk.Revit.DB.Structure
Imports Gravity.API.RoutingPreference.Tools

Imports Gravity.WPF
Imports Gravity.WPF.UI.Controls
Imports Gravity.WPF.UC.Controls

''' <summary>
''' Manual transaction mode means Revit opens no transaction for the command, so Execute starts and
''' commits its own.
''' </summary>
<Transaction(TransactionMode.Manual)>
Public Class CmdRollingDuct_Elbow
  Implements IExternalCommand, Autodesk.Revit.UI.IExternalCommandAvailability

  Const _prompt As String = ""


  Public Function Execute(commandData As Autodesk.Revit.UI.ExternalCommandData, ByRef message As String, elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute


    Dim uiApp As UIApplication = commandData.Application
    Dim uidoc As Autodesk.Revit.UI.UIDocument = uiApp.ActiveUIDocument
    Dim _app As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
    Dim doc As Document = uidoc.Document

    Dim hWndRevit As IntPtr = uiApp.MainWindowHandle
    Dim ErrorMessage As String = String.Empty
    Dim StartAngle As Double = 45
    Dim duct1, duct2 As Duct
    Dim Ref_1 As Reference
    Dim Ref_2 As Reference
    Dim Pt1, Pt2 As String


    'Sélection du point du premier dauchi 
    Try
      ' PickObject throws OperationCanceledException when the user presses Esc, and the Catch
      ' turns that into Cancelled rather than Failed.
      Ref_1 = uidoc.Selection.PickObject(ObjectType.Element, New Common.DuctSelectionFilter, "Sélectionnez la première gaine...")
      If Ref_1 IsNot Nothing Then
        Pt1 = Common.CsGeometrieUtils.PointToString(Ref_1.GlobalPoint, UnitDisplayType.ft)
        Dim Elt As Element = doc.GetElement(Ref_1.ElementId)
        ' The element's category id is compared with the built-in duct category value; any other
        ' category quietly cancels the command.
        If Elt.Category.Id.Value = Autodesk.Revit.DB.BuiltInCategory.OST_DuctCurves Then
          duct1 = Elt
        Else
          Return Result.Cancelled
        End If
      Else
        Return Result.Cancelled
      End If

    Catch Exception As Autodesk.Revit.Exceptions.OperationCanceledException
      Return Result.Cancelled
    End Try

    'Sélection du point du tuyau à connecter
    Try
      Ref_2 = uidoc.Selection.PickObject(ObjectType.Element, New Common.DuctSelectionFilter, "Sélectionnez la seconde gaine...")
      If Ref_2 IsNot Nothing Then
        Pt2 = Common.CsGeometrieUtils.PointToString(Ref_2.GlobalPoint, UnitDisplayType.ft)
        Dim Elt As Element = doc.GetElement(Ref_2.ElementId)
        If Elt.Category.Id.Value = Autodesk.Revit.DB.BuiltInCategory.OST_DuctCurves Then
          duct2 = Elt
          ' Picking the same duct twice leaves no second run to offset to, so the command fails
          ' with an explanatory message.
          If duct1.Id.Value() = duct2.Id.Value Then
            message = "Dégauchi de 2 gaines, la première sélectionné dégauchi sur la deuxième sélectionné avec 2 coudes de 45°..." & vbNewLine &
                        "Ls seconde gaine ne doit pas être le même que la première !..."
            Return Result.Failed
          End If
        Else
          Return Result.Cancelled
        End If
      Else
        Return Result.Cancelled
      End If
    Catch Exception As Autodesk.Revit.Exceptions.OperationCanceledException
      Return Result.Cancelled
    End Try


#Region "Get Angle du dégauchi"
    Dim CadreRollingAngleDialog As New RollingAngleDialog
    Dim wih2 As New WindowInteropHelper(CadreRollingAngleDialog)
    ' Setting Revit's main window handle as the owner keeps the WPF dialog modal over Revit.
    wih2.Owner = uiApp.MainWindowHandle
    Dim rslt2 = CadreRollingAngleDialog.ShowDialog
    ' ShowDialog returns a nullable Boolean, and both False and Nothing count as false here. Only
    ' an accepted dialog continues, and its angle replaces the default of 45.
    If rslt2 Then
      StartAngle = CadreRollingAngleDialog.Angle
    Else
      Return Result.Cancelled
    End If
    CadreRollingAngleDialog = Nothing
#End Region


    ' Picked_1 and Picked_2 are assigned before CalculeGeometric so the calculation sees them.
    ' When AsConditionForContinue is false, the creator's own Message explains why, and nothing in
    ' the document has been modified yet.
    Dim RollingCreator As New CsDuctRollingsCreator(duct1, duct2, Common.CsRollingEnumerators.TypeRolling.Elbow, Common.CsRollingEnumerators.RollingTypeElement.Duct)
    With RollingCreator
      .Picked_1 = Ref_1.GlobalPoint
      .Picked_2 = Ref_2.GlobalPoint
      .MustControl = Common.CsRollingEnumerators.MustControl.Yes
      .CalculeGeometric()
      If Not .AsConditionForContinue Then
        message = "Dégauchi de 2 gaines, la première sélectionné dégauchi sur la deuxième sélectionné avec 2 coudes de 45°..." & vbNewLine &
                            .Message
        Return Result.Failed
      Else
        Common.CsConnectorUtils.GetListOfDuctConnectors(duct1, .InverseDuct)
        Common.CsConnectorUtils.GetListOfDuctConnectors(duct2, .InverseDuct)
      End If
    End With

    Dim FamElbowName As String = String.Empty
    Dim ElbowType As Autodesk.Revit.DB.FamilySymbol = Nothing

    'Récupère le premier coude des préférences de routage du type de gaine
    Dim DuctTypeElbows As List(Of DuctElbowItem) = DuctPreferencesUtils.GetDuctElbowsInGroupType(doc, duct1.DuctType, RoutingPreferenceRuleGroupType.Elbows, CanBeUsedFor.Movement)
    If DuctTypeElbows.Count > 0 Then
      FamElbowName = DuctTypeElbows(0).Key
    Else
      message = "Dégauchi de 2 gaines, la première sélectionné dégauchi sur la deuxième sélectionné avec 2 coudes de 45°..." & vbNewLine &
                          "Ne trouve pas de coude approprié pour ce type de tuyau..." & vbNewLine &
                          "Charger dans ce document un coude approprié pour ce type de tuyau, et placez le dans les préférences de routage ...."
      Return Result.Failed
    End If

    ' The family symbol actually placed comes from GetDuctFirstElbow for duct1, and a null result
    ' fails with the same guidance.
    ElbowType = DuctPreferencesUtils.GetDuctFirstElbow(doc, duct1)

    If ElbowType Is Nothing Then
      message = "Dégauchi de 2 gaines, la première sélectionné dégauchi sur la deuxième sélectionné avec 2 coudes de 45°..." & vbNewLine &
                          "Ne trouve pas de coude pour ce type de tuyau..." & vbNewLine &
                          "Charger dans ce document un coude approprié pour ce type de tuyau, et placez le dans les préférences de routage !."
      Return Result.Failed
    End If


    ' Both elbows are hosted on duct1's level, and LevelId1 also sets the level of any bridging
    ' duct created between the elbows.
    Dim LevelId1 As ElementId = Common.CsGeometrieUtils.GetDuctLevelId(duct1)
    Dim LevelId2 As ElementId = Common.CsGeometrieUtils.GetDuctLevelId(duct2)
    Dim DuctLevel1 As Autodesk.Revit.DB.Level = TryCast(duct1.Document.GetElement(LevelId1), Autodesk.Revit.DB.Level)
    Dim DuctLevel2 As Autodesk.Revit.DB.Level = TryCast(duct2.Document.GetElement(LevelId2), Autodesk.Revit.DB.Level)
    Dim DuctLevel1Elevation_ft As Double = Common.CsConvertUnitUtils.ConvertValueFromInternalUnits(DuctLevel1.Elevation, Common.UnitDisplayType.mm)
    Dim DuctLevel2Elevation_ft As Double = Common.CsConvertUnitUtils.ConvertValueFromInternalUnits(DuctLevel2.Elevation, Common.UnitDisplayType.mm)


    Dim Du1Offset_ft As Double = duct1.LevelOffset
    Dim Du2Offset_ft As Double = duct2.LevelOffset
    Dim Du1Offset_mm As Double = Common.CsConvertUnitUtils.ConvertValueFromInternalUnits(duct1.LevelOffset, UnitDisplayType.mm)
    Dim Du2Offset_mm As Double = Common.CsConvertUnitUtils.ConvertValueFromInternalUnits(duct2.LevelOffset, UnitDisplayType.mm)
    Dim DuctRefereceLEvel1Id As ElementId = duct1.ReferenceLevel.Id
    Dim DuctRefereceLEvel2Id As ElementId = duct2.ReferenceLevel.Id


    ' Exceptions roll the transaction back and show their text in a task dialog. The early Return
    ' Result.Failed paths leave the Using block without Commit, so disposal discards the partly
    ' placed elbows.
    Using fabTrans As New Transaction(doc)
      Try
        fabTrans.Start("Rolling Offset Elbow")

        Dim myTransform As Transform
        Dim rotaTransform As Transform
        myTransform = Transform.Identity
        rotaTransform = Transform.Identity

        With RollingCreator
          'Placer le coude_1 à la situation de départ
          If Not ElbowType.IsActive Then
            ElbowType.Activate()
            doc.Regenerate()
          End If
          ' The elbow is placed at the origin first so GetStartAngle can read the Angle parameter
          ' of a real instance; the move below brings it to q0.
          Dim NewElbow As FamilyInstance = doc.Create.NewFamilyInstance(XYZ.Zero, ElbowType, DuctLevel1, StructuralType.NonStructural)
          Dim ptc0 As String = XyzToString(TryCast(NewElbow.Location, LocationPoint).Point, UnitDisplayType.mm)
          doc.Regenerate()
          ' The rolling is computed only now because GetStartAngle needs the placed instance. The
          ' resulting Angle_1 and DiameterFrom are then written onto the first elbow.
          RollingCreator.CalculRolling(GetStartAngle(NewElbow, StartAngle), 0)
          'Changer le diameter du coude_1 à la dimension du duct_1 et change l'angle si possible
          If Not SetAngleAndDiameter(NewElbow, RollingCreator.Angle_1, RollingCreator.DiameterFrom, ErrorMessage) Then
            message = "Dégauchi de 2 gaines, la première sélectionné dégauchi sur la deuxième sélectionné avec 2 coudes de 45°..." & vbNewLine &
                                        ErrorMessage
            Return Result.Failed
          End If
          'change l'azimute du coude
          Dim NewPointHost As New XYZ(.q0.X, .q0.Y, .q0.Z - DuctLevel1.ProjectElevation)
          ' The vector acts as a translation from the origin where the elbow was placed. The
          ' level's project elevation is taken off Z because the instance sits on DuctLevel1. For
          ' example, q0.Z of 13 ft on a level at 10 ft lifts the elbow 3 ft.
          ElementTransformUtils.MoveElement(doc, NewElbow.Id, NewPointHost)    'Déplace le coude à la distance avant rotation
          Dim ptc1 As String = XyzToString(TryCast(NewElbow.Location, LocationPoint).Point, UnitDisplayType.mm)
          ' The frame's X axis runs from p0 to q0, and Z is the normal of the plane through p0, q0
          ' and q1. Y, computed as Z × X, completes a right-handed frame in that plane. If the
          ' three points are collinear, the cross product is the zero vector and the frame has no
          ' Z axis.
          Dim V1 As XYZ = .q0 - .p0
          Dim V2 As XYZ = V1.CrossProduct(.q1 - .p0)
          Dim V3 As XYZ = V2.CrossProduct(V1)
          myTransform.BasisX = V1
          myTransform.BasisY = V3
          myTransform.BasisZ = V2
          myTransform.Origin = RollingCreator.q0
          Common.CsTransformUtils.SetTransform(doc, NewElbow, myTransform)    'Effectue l'azimute du coude
          Dim ConInDirectionV2 As Connector = Nothing
          ' The orientation check runs after SetTransform, and a false result aborts with the
          ' ErrorMessage that CtrlDuctElbow filled in.
          If Not CtrlDuctElbow(doc, NewElbow, RollingCreator, ConInDirectionV2, ErrorMessage) Then
            message = "Dégauchi de 2 gaines, la première sélectionné dégauchi sur la deuxième sélectionné avec 2 coudes de 45°..." & vbNewLine &
                                        ErrorMessage
            Return Result.Failed
          End If
          'Re-connecter le duct_1 au coude
          Dim NewConnector As Connector = Common.CsConnectorUtils.GetConnectorClosestTo(NewElbow, .p0)
          ' duct1 is redrawn from p0 to the elbow connector nearest p0, so its end meets the
          ' connector exactly before Connect joins them.
          TryCast(duct1.Location, LocationCurve).Curve = Line.CreateBound(.p0, NewConnector.Origin)
          Common.CsConnectorUtils.Connect(NewConnector.Origin, duct1, NewElbow)

          'Placer le coude_2 à la situation de départ
          Dim NewPointHost2 As New XYZ(.q1.X, .q1.Y, .q1.Z - DuctLevel1.ProjectElevation)
          ' The second elbow is created directly at q1, less the level's project elevation, and is
          ' sized with Angle_2 and DiameterTo. Unlike the first elbow, its orientation is not
          ' checked by CtrlDuctElbow.
          Dim elbow1 As FamilyInstance = doc.Create.NewFamilyInstance(NewPointHost2, ElbowType, DuctLevel1, StructuralType.NonStructural)
          doc.Regenerate()
          'change l'angle du coude
          If Not SetAngleAndDiameter(elbow1, RollingCreator.Angle_2, RollingCreator.DiameterTo, ErrorMessage) Then
            message = "Dégauchi de 2 gaines, la première sélectionné dégauchi sur la deuxième sélectionné avec 2 coudes de 45°..." & vbNewLine &
                                        ErrorMessage
            Return Result.Failed
          End If
          Dim pt03 As String = XyzToString(TryCast(elbow1.Location, LocationPoint).Point, UnitDisplayType.mm)
          ' This uses the same frame construction as the first elbow, now with X running from p1
          ' to q1 and Z normal to the plane through p1, q1 and q0.
          Dim V11 As XYZ = .q1 - .p1
          Dim V22 As XYZ = V11.CrossProduct(.q0 - .p1)
          Dim V33 As XYZ = V22.CrossProduct(V11)
          myTransform.BasisX = V11
          myTransform.BasisY = V33
          myTransform.BasisZ = V22
          myTransform.Origin = RollingCreator.q0
          Common.CsTransformUtils.SetTransform(doc, elbow1, myTransform)    'Effectue l'azimute du coude_2
          'Re-connecter le duct_2 au coude_2
          Dim NewConnector2 As Connector = Common.CsConnectorUtils.GetConnectorClosestTo(elbow1, .p1)
          ' duct2 is redrawn from p1 to the second elbow's connector nearest p1 and then
          ' connected, mirroring the duct1 step.
          TryCast(duct2.Location, LocationCurve).Curve = Line.CreateBound(.p1, NewConnector2.Origin)
          Common.CsConnectorUtils.Connect(NewConnector2.Origin, duct2, elbow1)
          'Connecter le coude_1 au coude_2
          Dim Connector_1 As Connector = Common.CsConnectorUtils.GetConnectorClosestTo(NewElbow, .q1)
          ' The connectors meant to face each other are the first elbow's connector nearest q1 and
          ' the second elbow's connector nearest q0.
          Dim connector_2 As Connector = Common.CsConnectorUtils.GetConnectorClosestTo(elbow1, .q0)
          ' Coincident connectors are joined directly. Otherwise a duct of duct1's type, sized to
          ' DiameterFrom and given the creator's system type, spans the gap between them.
          If Common.CsGeometrieUtils.IsEqual(Connector_1.Origin, connector_2.Origin) Then
            Connector_1.ConnectTo(connector_2)
          Else
            'or Create duct_2
            Dim newDuct As Duct = Duct.Create(doc, duct1.DuctType.Id, LevelId1, Connector_1, connector_2)
            newDuct.Parameter(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM).Set(.DiameterFrom)
            newDuct.SetSystemType(RollingCreator.MepSystemTypeId)
          End If
        End With
        fabTrans.Commit()
      Catch ex As Exception
        fabTrans.RollBack()
        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
        Return Result.Failed
      End Try
    End Using
    Return Result.Succeeded
  End Function

  ''' <summary>
  ''' The command is enabled only when a project document is active; family documents and having no
  ''' document both disable it.
  ''' </summary>
  Public Function IsCommandAvailable(applicationData As Autodesk.Revit.UI.UIApplication, selectedCategories As Autodesk.Revit.DB.CategorySet) As Boolean Implements Autodesk.Revit.UI.IExternalCommandAvailability.IsCommandAvailable
    If applicationData.ActiveUIDocument IsNot Nothing Then
      Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
    Else
      Return False
    End If
  End Function


#Region "My Functions"

  ''' <summary>
  ''' Returns degrees. Without an Angle parameter the result is 90. A StartAngle of 0 means the
  ''' family's current angle is used, converted from radians, so 0.7854 rad gives 45. Any other
  ''' StartAngle is returned as is.
  ''' </summary>
  Private Function GetStartAngle(fis As FamilyInstance, StartAngle As Double) As Double
    Dim parSymbAnuglar As Autodesk.Revit.DB.Parameter = fis.LookupParameter("Angle")
    If parSymbAnuglar Is Nothing Then
      Return 90
    Else
      If StartAngle = 0 Then
        Return parSymbAnuglar.AsDouble * 180 / Math.PI
      Else
        Return StartAngle
      End If
    End If
  End Function

  ''' <summary>
  ''' This variant sets the diameter through the fixed parameter names d, d1 and d2 instead of
  ''' looking them up through CsParameterLookup; otherwise it matches SetAngleAndDiameter.
  ''' </summary>
  Private Function SetAngleAndDiameter_(fis As FamilyInstance, AngleInDegree As Double, DiameterInmm As Double, ByRef ErrorMessage As String) As Boolean
    With fis
      'traiter l'angle
      Dim parSymbAnuglar As Autodesk.Revit.DB.Parameter = fis.LookupParameter("Angle")
      If parSymbAnuglar IsNot Nothing Then
        If Not parSymbAnuglar.IsReadOnly Then
          fis.LookupParameter("Angle").Set(AngleInDegree * Math.PI / 180)
        End If
      End If
      'traiter le diameter
      Dim paramD As Autodesk.Revit.DB.Parameter = fis.LookupParameter("d")
      If paramD IsNot Nothing Then fis.LookupParameter("d").Set(DiameterInmm)
      Dim paramD1 As Autodesk.Revit.DB.Parameter = fis.LookupParameter("d1")
      If paramD1 IsNot Nothing Then fis.LookupParameter("d1").Set(DiameterInmm)
      Dim paramD2 As Autodesk.Revit.DB.Parameter = fis.LookupParameter("d2")
      If paramD2 IsNot Nothing Then fis.LookupParameter("d2").Set(DiameterInmm)
    End With
    Return True
  End Function

  ''' <summary>
  ''' The angle arrives in degrees and is stored in radians, so 45 becomes π/4 ≈ 0.7854. A missing
  ''' or read-only Angle parameter is skipped without error. Each diameter parameter found by
  ''' FindDiameterParameter with -1, 1 and 2 receives the same value, and the function returns True
  ''' on every path.
  ''' </summary>
  Private Function SetAngleAndDiameter(fis As FamilyInstance, AngleInDegree As Double, DiameterInmm As Double, ByRef ErrorMessage As String) As Boolean
    Dim Paramd1 As Autodesk.Revit.DB.Parameter = Nothing
    Dim parSymbAnuglar As Autodesk.Revit.DB.Parameter = Nothing
    With fis
      'traiter l'angle
      parSymbAnuglar = fis.LookupParameter("Angle")
      If Not parSymbAnuglar Is Nothing Then
        If Not parSymbAnuglar.IsReadOnly Then
          fis.LookupParameter("Angle").Set(AngleInDegree * Math.PI / 180)
        End If
      End If
      'traiter le diameter
      Paramd1 = CsParameterLookup.FindDiameterParameter(fis, -1)
      If Not Paramd1 Is Nothing Then Paramd1.Set(DiameterInmm)
      Paramd1 = CsParameterLookup.FindDiameterParameter(fis, 1)
      If Not Paramd1 Is Nothing Then Paramd1.Set(DiameterInmm)
      Paramd1 = CsParameterLookup.FindDiameterParameter(fis, 2)
      If Not Paramd1 Is Nothing Then Paramd1.Set(DiameterInmm)
    End With
    Return True
  End Function

  ''' <summary>
  ''' Looks for an elbow connector, among those nearest q0 and q1, whose facing direction (the
  ''' BasisZ of its coordinate system) equals the normalized v2 within 1e-6. The match is returned
  ''' through ConInDirectionV2. When neither connector matches, the elbow is turned about its own X
  ''' axis in 90° steps, checking after each turn.
  ''' </summary>
  Private Function CtrlDuctElbow(doc As Document, Elbow As FamilyInstance, RollingCreator As CsDuctRollingsCreator,
                                 ByRef ConInDirectionV2 As Connector,
                                 ByRef ErrorMessage As String) As Boolean
    Dim Ctrlyes As Boolean

    Dim ConSidePt0 As Connector = Common.CsConnectorUtils.GetConnectorClosestTo(Elbow, RollingCreator.q0)
    Dim ConSidePt1 As Connector = Common.CsConnectorUtils.GetConnectorClosestTo(Elbow, RollingCreator.q1)

    ' v2 is normalized because connector BasisZ vectors are unit length and IsAlmostEqualTo
    ' compares them component by component.
    Dim v2Normalize As XYZ = RollingCreator.v2.Normalize

    ' ConSidePt0 is tested first, so when both connectors match it wins.
    If Not ConSidePt0 Is Nothing Then
      If v2Normalize.IsAlmostEqualTo(ConSidePt0.CoordinateSystem.BasisZ, 0.000001) Then
        ConInDirectionV2 = ConSidePt0
        Ctrlyes = True
      End If
    End If

    If Not ConSidePt1 Is Nothing AndAlso Not Ctrlyes Then
      If v2Normalize.IsAlmostEqualTo(ConSidePt1.CoordinateSystem.BasisZ, 0.000001) Then
        ConInDirectionV2 = ConSidePt1
        Ctrlyes = True
      End If
    End If

    ' Rotation is tried only when both connectors exist. The second assignment overrides the
    ' first, so ConSidePt1 is the connector tracked through the turns.
    If Not Ctrlyes And Not ConSidePt0 Is Nothing And Not ConSidePt1 Is Nothing Then
      If Not ConSidePt0 Is Nothing Then ConInDirectionV2 = ConSidePt0
      If Not ConSidePt1 Is Nothing Then ConInDirectionV2 = ConSidePt1
      Dim ExLoc As LocationPoint = TryCast(Elbow.Location, LocationPoint)
      ' The rotation axis is a line through the elbow's location point along the X direction of
      ' its current transform.
      Dim ExAxeLine As Line = Line.CreateBound(ExLoc.Point, ExLoc.Point + Elbow.GetTransform.BasisX)

      'Tourne le coude_1 90°
      If Not Ctrlyes Then
        ElementTransformUtils.RotateElement(doc, Elbow.Id, ExAxeLine, Common.CsConvertUnitUtils.ConvertDegreeToRadian(90))
        ' Ctrl
        Ctrlyes = v2Normalize.IsAlmostEqualTo(ConInDirectionV2.CoordinateSystem.BasisZ, 0.000001)
        ' If the first 90° turn fails, a second turn brings the total to 180° before the last
        ' check; a 270° position is never tried.
        If Not Ctrlyes Then
          ElementTransformUtils.RotateElement(doc, Elbow.Id, ExAxeLine, Common.CsConvertUnitUtils.ConvertDegreeToRadian(90))
          'Ctrl
          Ctrlyes = v2Normalize.IsAlmostEqualTo(ConInDirectionV2.CoordinateSystem.BasisZ, 0.000001)
        End If
      End If
    End If

    ' The message is set only on failure, so a True return leaves ErrorMessage untouched.
    If Not Ctrlyes Then ErrorMessage = "Gravity n'a pas pu déterminer la position du coude ou l'angle du dégauchi !"
    Return Ctrlyes
  End Function


#End Region


End Class
