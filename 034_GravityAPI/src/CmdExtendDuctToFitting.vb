' Extends an unconnected duct end so that it meets a connector of a picked fitting, then joins the
' two connectors. Execute asks for a duct with PickDuct, then for a fitting clicked near a
' connector. It takes the duct connector nearest that fitting connector as the moving end, and the
' duct's other connector origin as the fixed end. After checking that the moving end is free,
' collinear and aligned, it redraws the duct's location line in one transaction, regenerates,
' finds the moving connector again by id, and connects it. Option Compare Text makes the name
' comparison in GetNamedSystemDuct case-insensitive.
Option Compare Text

Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Electrical
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common


''' <summary>
''' Manual transaction mode means Execute must open and commit its own Transaction; nothing is
''' wrapped for it by Revit.
''' </summary>
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.NoCommandData)>
Public Class CmdExtendDuctToFitting
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    ''' <summary>
    ''' Tolerance used only by IsXYAligned for its coordinate comparisons.
    ''' </summary>
    Private Const _eps As Double = 0.0001
    ''' <summary>
    ''' Round-duct diameter parameter, read for Diam0 and copied by CopyParameters.
    ''' </summary>
    Private Const _BipDiameter As BuiltInParameter = BuiltInParameter.RBS_CURVE_DIAMETER_PARAM

    Public Function Execute(
            commandData As ExternalCommandData,
            ByRef message As String,
            elements As ElementSet) _
        As Result _
        Implements IExternalCommand.Execute

        Dim uiapp As UIApplication = commandData.Application

        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application

        Dim doc As Document = uidoc.Document

        Dim StMepLevel As ElementId
        Dim Diam As Double
        Dim FaInst As FamilyInstance = Nothing
        Dim FaElementId As ElementId = ElementId.InvalidElementId
        Dim FittingConnector As Connector = Nothing
        Dim Duct As Duct = Nothing
        Dim DLen As Double
        Dim ReferenceConnector As Connector = Nothing

        Dim Refid As Integer
        Dim CM As ConnectorManager = Nothing
        Dim Dist As Double
        Dim vector As XYZ

        Dim Connectors As ConnectorSet


        Dim tx As Transaction

        Dim selNearConnector As SelectNearConnector = New SelectNearConnector(uidoc)


        If Duct Is Nothing Then
            ' PickDuct returns Nothing when the pick is cancelled or lands on anything that is not
            ' a duct curve.
            Duct = PickDuct(uidoc)

            ' TypeOf ... Is Object is true only for a non-Nothing reference, so this acts as a
            ' null test.
            If TypeOf Duct Is Object Then
                Dim ductType As DuctType = Duct.DuctType
                Dim system As MEPSystem = Duct.MEPSystem
                If TypeOf system Is Object Then
                    Dim ducttypeId As ElementId = system.GetTypeId
                    Dim ductId As ElementId = system.Id
                    GetSystemDuct(uidoc, ductId)
                    GetSystemDuct(uidoc, ducttypeId)
                    GetNamedSystemDuct(uidoc, system.Name)

                    Dim DuctLine As Curve = Duct.GetCurve()
                    Dim DuctStart As XYZ = DuctLine.GetEndPoint(0)
                    Dim DuctEnd As XYZ = DuctLine.GetEndPoint(1)
                    CM = Duct.ConnectorManager
                    DLen = DuctLine.Length

                End If

            End If

        End If

        ' No duct was chosen, so the command ends before the second pick.
        If Duct Is Nothing Then
            Return Result.Cancelled
        End If

        Try
            Dim MEPPickRef As Reference =
                    uidoc.Selection.PickObject(
                        ObjectType.Element,
                        New FittingAndFixturesSelectionFilter,
                        "Sélectionnez le raccord de gaine en cliquant près d'un connecteur...")

            If TypeOf MEPPickRef Is Object Then


                With selNearConnector
                    ' When the helper finds no connector for the picked element, the command is
                    ' cancelled; otherwise its FamilyInstance and Diameter are read.
                    ReferenceConnector = .SelNearConnector(MEPPickRef)
                    If TypeOf ReferenceConnector Is Object Then
                        Dim ELE As Element = .Element

                        FaInst = .FamilyInstance
                        Diam = .Diameter
                    Else
                        Return Result.Cancelled
                    End If
                End With

            Else
                Return Result.Cancelled
            End If


        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        If TypeOf FaInst Is Object Then
            ' The fitting pick and the duct must be different elements.
            If FaInst.Id.Equals(Duct.Id) Then
                message = My.Resources.Cls_ElementMustDifferent
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, message)
                Return Result.Cancelled
            End If
        End If

        Dim ductType0 As DuctType = Duct.DuctType
        If Duct.LevelId.Value = -1 Then
            StMepLevel = Duct.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId
        End If
        ' For a duct without a diameter parameter, such as a rectangular one, the null-conditional
        ' yields Nothing and Diam0 falls back to 0.0.
        Dim Diam0 As Double = If(Duct.Parameter(_BipDiameter)?.AsDouble(), 0.0)

        Dim val As Double = 22.0

        Dim UtilOffset As Double = CsConvertUnitUtils.ConvertValueToInternalUnits(val, UnitDisplayType.ShortValue)

        FittingConnector = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetDuctConnectors(Duct), ReferenceConnector.Origin)
        ' The id is kept because the connector object may become invalid after Regenerate and must
        ' be looked up again.
        Refid = FittingConnector.Id
        ' Only a free duct end can be moved; an end already joined to something is refused.
        If FittingConnector.IsConnected Then
            message = "L'extrémité de la gaine sélectionné ne doit pas être connecté !."
            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, message)
            Return Result.Cancelled
        End If

        Dist = FittingConnector.Origin.DistanceTo(ReferenceConnector.Origin)

        vector = XYZ.Zero

        ' After the loop, vector holds the origin of the duct's other end, which is the fixed
        ' end of the new curve. It stays XYZ.Zero if every connector coincides with the moving
        ' end.
        CM = Duct.ConnectorManager
        Connectors = CM.Connectors
        If Connectors.Size > 0 Then
            For Each conn As Connector In Connectors
                ' The last connector whose origin differs from the moving end wins; for a
                ' two-connector duct that is the opposite end.
                If Not CsGeometrieUtils.IsEqual(conn.Origin, FittingConnector.Origin) Then
                    vector = conn.Origin
                End If
            Next
        End If
        If Not CsGeometrieUtils.IsCollinear(ReferenceConnector.CoordinateSystem.BasisZ,
                                                FittingConnector.CoordinateSystem.BasisZ) _
            Then
            message = "Les éléments doivent être collinéaires !."
            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, message)
            Return Result.Cancelled
        ElseIf Not CsGeometrieUtils.IsZero(FittingConnector.CoordinateSystem.BasisZ.AngleTo(ReferenceConnector.Origin - FittingConnector.Origin), 0.001) _
            Then
            message = "Les éléments doivent être alignés !."
            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, message)
            Return Result.Cancelled
        End If


        ' All model changes below happen inside this one transaction, so any failure rolls back
        ' the duct move too.
        tx = New Transaction(commandData.Application.ActiveUIDocument.Document)
        Try
            tx.Start("ExtendDuctToFitting")

            ' The fitting connector takes the duct end's radius so the two sizes match before they
            ' are joined.
            If Not ReferenceConnector.Radius = FittingConnector.Radius Then
                ReferenceConnector.Radius = FittingConnector.Radius
            End If

            Dim refPointString As String = UnitsExtensionMethods.PointToString(ReferenceConnector.CoordinateSystem.Origin, UnitDisplayType.LongValue)
            Dim fiPointString As String = UnitsExtensionMethods.PointToString(FittingConnector.CoordinateSystem.Origin, UnitDisplayType.LongValue)
            Dim othPointString As String = UnitsExtensionMethods.PointToString(vector, UnitDisplayType.LongValue)

            ' The duct is redrawn between its fixed end and the fitting's connector, in its own
            ' direction, which puts the moving end onto the fitting.
            Dim DuctCurve As Curve = CType(Duct.Location, LocationCurve).Curve
            ' The end closer to the fitting's connector is the moving one. Keeping its index when
            ' building the new line preserves the duct's start-to-end direction.
            If DuctCurve.GetEndPoint(0).DistanceTo(FittingConnector.Origin) < DuctCurve.GetEndPoint(1).DistanceTo(FittingConnector.Origin) Then
                CType(Duct.Location, LocationCurve).Curve = Line.CreateBound(ReferenceConnector.Origin, vector)
            Else
                CType(Duct.Location, LocationCurve).Curve = Line.CreateBound(vector, ReferenceConnector.Origin)
            End If

            ' Regeneration is manual, so this moves the duct's connectors onto the new line ends
            ' before they are queried or connected.
            doc.Regenerate()

            If FittingConnector Is Nothing OrElse Not FittingConnector.IsValidObject Then
                ' The moving connector is found again by its saved id on the duct's
                ' ConnectorManager.
                FittingConnector = GetConnectorFromId(Refid, CM)
            End If


            If Not FittingConnector.IsValidObject Then
                tx.RollBack()
                Return Result.Cancelled
            End If

            refPointString = ReferenceConnector.CoordinateSystem.Origin.PointToString(UnitDisplayType.LongValue)
            fiPointString = FittingConnector.CoordinateSystem.Origin.PointToString(UnitDisplayType.LongValue)

            ' The connection is made only after geometry is regenerated, while the connector
            ' origins coincide.
            FittingConnector.ConnectTo(ReferenceConnector)
            tx.Commit()

        Catch ex As Exception
            tx.RollBack()
            message += ex.ToString
            Return Autodesk.Revit.UI.Result.Failed
        End Try


        Return Result.Succeeded

    End Function

    ''' <summary>
    ''' Returns the picked element as a Duct only when its category is OST_DuctCurves. Accessories,
    ''' fittings and plumbing fixtures match a Case but leave Duct as Nothing, and any exception,
    ''' including a cancel, is swallowed.
    ''' </summary>
    Private Function PickDuct(uidoc As UIDocument) As Duct
        Dim doc As Document
        doc = uidoc.Document
        Dim Duct As Duct = Nothing
        Try
            Dim Reference = uidoc.Selection.PickObject(
                ObjectType.Element,
                New DuctSelectionFilter,
                "Sélectionnez une gaine...")
            If TypeOf Reference Is Object Then
                Dim Pnt As XYZ = Reference.GlobalPoint
                Dim SPnt As String = CsGeometrieUtils.PointToString(Pnt, UnitDisplayType.ShortValue)
                Dim el As Element = doc.GetElement(Reference.ElementId())
                ' The category's id value is read as a BuiltInCategory so the Select Case can
                ' branch on it.
                Dim bc As BuiltInCategory = el.Category.Id.Value
                Select Case bc
                    Case BuiltInCategory.OST_DuctAccessory, BuiltInCategory.OST_DuctFitting

                    Case BuiltInCategory.OST_PlumbingFixtures
                    Case BuiltInCategory.OST_DuctCurves
                        Duct = CType(el, Mechanical.Duct)
                End Select
            End If

        Catch ex As Exception
        End Try
        Return Duct
    End Function


    ''' <summary>
    ''' Scans every PipingSystemType, keeping only supply and return hydronic ones. It returns the
    ''' name of the one whose id equals Id, or an empty string if none matches.
    ''' </summary>
    Private Function GetSystemDuct(uidoc As UIDocument, Id As ElementId) As String
        Dim SystemName As String = String.Empty
        Dim doc As Document = uidoc.Document
        Dim SystemList As IList(Of Element)
        Dim mepType As PipingSystemType

        SystemList = New FilteredElementCollector(doc) _
            .OfClass(GetType(PipingSystemType)) _
            .ToElements()
        For Each mepType In SystemList
            If mepType.SystemClassification = MEPSystemClassification.SupplyHydronic OrElse
                    mepType.SystemClassification = MEPSystemClassification.ReturnHydronic Then
                If Id = mepType.Id Then
                    SystemName = mepType.Name
                    Exit For
                End If
            End If
        Next

        Return SystemName
    End Function


    ''' <summary>
    ''' Inverse of GetSystemDuct: returns the id of the first hydronic supply or return
    ''' PipingSystemType with the given name, or InvalidElementId when none matches.
    ''' </summary>
    Private Function GetNamedSystemDuct(uidoc As UIDocument, SystemName As String) As ElementId
        Dim Id As ElementId = ElementId.InvalidElementId
        Dim doc As Document = uidoc.Document
        Dim SystemList As IList(Of Element)
        Dim mepType As PipingSystemType

        SystemList = New FilteredElementCollector(doc) _
            .OfClass(GetType(PipingSystemType)) _
            .ToElements()
        For Each mepType In SystemList
            If mepType.SystemClassification = MEPSystemClassification.SupplyHydronic OrElse
                    mepType.SystemClassification = MEPSystemClassification.ReturnHydronic Then
                If SystemName = mepType.Name Then
                    Id = mepType.Id
                    Exit For
                End If
            End If
        Next
        Return Id
    End Function

    ''' <summary>
    ''' Copies only the diameter value from Source to Target; both ducts need the diameter
    ''' parameter.
    ''' </summary>
    Private Sub CopyParameters(Source As Duct, Target As Duct)
        Dim Diam As Double
        Diam = Source.Parameter(_BipDiameter).AsDouble()
        Target.Parameter(_BipDiameter).Set(Diam)

    End Sub

    ''' <summary>
    ''' True when the two Z axes are parallel. Otherwise it compares the differences of absolute X
    ''' and absolute Y coordinates against _eps, so (3,4) and (-3,4) give differences of 0 and also
    ''' return True.
    ''' </summary>
    Private Function IsXYAligned(Cn1 As Connector, Cn2 As Connector) As Boolean
        If CsGeometrieUtils.IsParallel(Cn1.CoordinateSystem.BasisZ, Cn2.CoordinateSystem.BasisZ) Then
            Return True
        End If
        If Math.Abs(Cn1.CoordinateSystem.Origin.X) - Math.Abs(Cn2.CoordinateSystem.Origin.X) < _eps And _
            Math.Abs(Cn1.CoordinateSystem.Origin.Y) - Math.Abs(Cn2.CoordinateSystem.Origin.Y) < _eps Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns the origin of the connector with the given id, or XYZ.Zero if no connector matches.
    ''' If several match, the last one wins.
    ''' </summary>
    Private Function GetConnectorPosition(Id As Integer, cm As ConnectorManager) As XYZ
        Dim OtherConnector As XYZ
        Dim Connectors As ConnectorSet

        OtherConnector = XYZ.Zero
        Connectors = cm.Connectors
        If Connectors.Size > 0 Then
            For Each conn As Connector In Connectors
                If conn.Id = Id Then
                    OtherConnector = conn.Origin
                End If
            Next
        End If

        Return OtherConnector
    End Function

    ''' <summary>
    ''' Returns the connector with the given id, walking every connector of the manager.
    ''' </summary>
    Private Function GetConnectorFromId(Id As Integer, cm As ConnectorManager) As Connector
        Dim Connectors As ConnectorSet
        Dim Connect As Connector

        Connectors = cm.Connectors
        If Connectors.Size > 0 Then
            For Each conn As Connector In Connectors
                If conn.Id = Id Then
                    Connect = conn
                End If
            Next
        End If

        Return Connect
    End Function

    ''' <summary>
    ''' The command is enabled only when a document is open and it is a project, not a family
    ''' document.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        End If
        Return False
    End Function

End Class
