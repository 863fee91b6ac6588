Option Strict Off

Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.IFC
Imports Autodesk.Revit.UI

Imports Gravity.API.Common
Imports Gravity.API.DataStorageSettings
Imports Gravity.API.ModularSupportSystem

Namespace Gravity.API.ModularSupportSystem
''' <summary>
''' Places one clamp per picked pipe or round duct on a single picked planar face. Manual
''' transaction mode means every change below has to be made inside a transaction the command opens
''' itself.
''' </summary>
<Autodesk.Revit.Attributes.Transaction(TransactionMode.Manual)> <Regeneration(RegenerationOption.Manual)> <Journaling(JournalingMode.UsingCommandData)> _
Public Class CmdPlaceClampOnFace
    Implements IExternalCommand, IExternalCommandAvailability
    ' How much can the element point and the face of the family be from each other before it is nolonger placed on the face?
    Private MaxProximity As Double = 200
#Region "Place Clamp on Face Plane Middle the Face"
    ''' <summary>
    ''' The face is picked once, then pipes are picked in a loop. Each clamp is committed in its own
    ''' transaction, so clamps placed earlier stay in the model when a later pass cancels or fails.
    ''' </summary>
    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        ' Déclaration de variables
        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
        Dim doc As Document = uiDoc.Document
        Dim sel As Autodesk.Revit.UI.Selection.Selection = uiDoc.Selection
        Dim nVersion As String = app.VersionNumber
        Dim sError As String = String.Empty
        ' Vérification et chargement des familles de collliers
        Dim csClampUtils As New CsClampUtils(doc, BuiltInSettings.SupportsSettings)
        ' A user cancel while families are being checked ends as Cancelled; a settings problem
        ' ends as Failed.
        If csClampUtils.IsCanceled Then Return Result.Cancelled
        If csClampUtils.Status = ClampStatus.SettingsError Then Return Result.Failed
        ' Type de Collier sélectionné
        Dim FamSymbol As FamilySymbol = csClampUtils.FilterSymbol ' bien le type de famille que vous voulez utiliser
        Dim angleClamp As Double = csClampUtils.AngleClamp
        Dim oEltSychro As Element = Nothing
        Dim oFaceOn As Face = Nothing
        Dim oSelectRef As Reference = Nothing
        Dim vStartPointConnector As New XYZ
        Dim bIsCanceled As Boolean = False
        Dim sTitle As String = "Veuillez choisir une face plane pour définir l'ancrage du collier. ESC pour annuler."
        ' SelectFace fills oSelectRef through its ByRef argument; that reference is used on every
        ' pass to get the face geometry back from its element.
        oFaceOn = CsSelectionGeometrieUtils.SelectFace(uiDoc, oSelectRef, sTitle, bIsCanceled)
        If bIsCanceled Then Return Result.Cancelled
        ' Récupérer les coordonnées de la Face
        Dim PointInFace As UV = (oFaceOn.GetBoundingBox().Max + oFaceOn.GetBoundingBox().Min) / 2 ' Calcul le point central de la Face
        Dim PointOnProjectFace As XYZ = oFaceOn.Evaluate(PointInFace)  ' Récupérer les coordonnées de ce point au centre de la Face
        Dim oDeriv As Transform = oFaceOn.ComputeDerivatives(PointInFace)
        ' The picked face must be planar; for a curved face this CType throws.
        Dim Origin As XYZ = CType(oFaceOn, PlanarFace).Origin
        Dim vFaceSelOrigin As XYZ = XYZ.Zero
        Dim sDirectionsMessage As String = String.Empty

        ' Convertir la selection Reference par rapport a la Face Element en Stable Reference
        If Not (oSelectRef Is Nothing) Then
            ' After the reference picked a stable reference can be created and safely stored
            oSelectRef.ConvertToStableRepresentation(doc)
            ' Get the element to which the reference belongs
            oEltSychro = doc.GetElement(oSelectRef)
            vFaceSelOrigin = GetFaceOrigin(oEltSychro, oSelectRef)
        End If

        ' i goes up only after a clamp is committed, because Continue While skips the increment.
        ' The first-pass prompt and cancel rule therefore apply until the first clamp is placed.
        Dim i As Integer = 0
        Dim oListPipeOrDuct As New CsSelectionPipeOrDuctUtils(uiDoc, "Sélectionnez un Tuyau ou une Gaine circulaire...")
        ' Pour placer un collier par tuyau. Pré requis : Familles chargées + Type de suppotrage selectionné
        While Not oListPipeOrDuct.IsCanceled
            ' ESC before any clamp is placed cancels the command; ESC on a later pass ends it as
            ' Succeeded.
            If i = 0 Then
                ' Sélectionner un tuyau
                oListPipeOrDuct.SelectPipeOrDuct() ' Sélectionner un tuyau
                If oListPipeOrDuct.IsCanceled Then Return Result.Cancelled ' Tuyau/gaine non selectionné
            Else
                oListPipeOrDuct.SelectionMessage = "Sélectionnez un Tuyau ou une Gaine circulaire, <ESC> pour terminer..."
                oListPipeOrDuct.SelectPipeOrDuct() ' Sélectionner un tuyau
                If oListPipeOrDuct.IsCanceled Then Return Result.Succeeded ' Tuyau/gaine non selectionné
            End If
            ' Déplacement du collier au connecteur le plus proche...
            Dim vProjectionPoint As XYZ = XYZ.Zero ' Point sur la face Sopprt
            Dim oMidLine As Line = Nothing         ' Ligne entre le centre du tuyau et le point de projection du tuyau sur la face support,
            ' bIsCanceled is set only by the face pick, which already returned when it was True.
            If bIsCanceled = False Then
                ' Calcul du projection du point du Connector sync sur la face selectionnée
                ' Récupérer l'objet Face (Géométrie)
                Dim oFace As PlanarFace = CType(oFaceOn, PlanarFace)
                ' Récupérer l'objet Face (Géométrie)
                Dim oGeoFace As PlanarFace = CType(oEltSychro.GetGeometryObjectFromReference(oSelectRef), PlanarFace)
                'Récupérer le point de projection par rapport à la Face Family/Element
                Dim oFacePointProjection As XYZ = oGeoFace.Evaluate(PointInFace)
                ' Vérifier s'il s'agit d'une Family instance...
                Dim familyInstance As FamilyInstance = TryCast(oEltSychro, FamilyInstance)
                Dim bIsFamilyInstance As Boolean = (Not familyInstance Is Nothing)
                Dim dAngleMin As Double = 45 ' En degrés
                ' Distance limit in millimetres: pipe radius plus 30 mm, e.g. a 100 mm pipe gives
                ' 80 mm.
                Dim dDistanceMax As Double = ((oListPipeOrDuct.DiameterInmm / 2) + 30)
                ' Récupérer le Transform...
                Dim oTransformFace As Transform = If(bIsFamilyInstance, familyInstance.GetTransform(), Transform.Identity)
                Dim vPickPtOnFaceSync As XYZ = oTransformFace.OfPoint(PointOnProjectFace)
                vProjectionPoint = CsPlaceClampUtils.GetOrthogonalProjection(oListPipeOrDuct, PointOnProjectFace)
                Dim strProjectionPoint As String = PointToString(vProjectionPoint, UnitDisplayType.Centimeters)
                ' Obtenir le point d'intersection entre le Round Duct et le Reference Plan
                Dim oIntersectPROJ As IntersectionResult = oFaceOn.Project(vProjectionPoint)
                If oIntersectPROJ IsNot Nothing Then
                    Dim vInterPoint As XYZ = oIntersectPROJ.XYZPoint
                    Dim strInterPoint As String = XyzToString(vInterPoint, UnitDisplayType.Centimeters)
                    Dim dDistance As Double = oIntersectPROJ.Distance
                    Dim strDistance As String = FeetToUnit(dDistance, UnitDisplayType.Centimeters, 4)
                    Dim oFacePoint As UV = New UV(vProjectionPoint.X, vProjectionPoint.Y)
                    Dim bIsInsideFace As Boolean = oFaceOn.IsInside(oFacePoint, oIntersectPROJ)

                    ' Runs from the pipe-side point to the point on the face. CreateBound throws
                    ' when the two points are closer than the short-curve tolerance.
                    oMidLine = Line.CreateBound(vProjectionPoint, vInterPoint)
                    ' Vérifier si oMidLine est correcte mais aller plus loin qu'avec Project
                    Dim eTypeError As CsPlaceClampUtils.TypeError = CsPlaceClampUtils.ControlValues(oListPipeOrDuct.Vector, oMidLine, dAngleMin, dDistanceMax, sError)
                    ' No error goes straight to placement and keeps oMidLine, so the alignment
                    ' step runs.
                    If eTypeError = CsPlaceClampUtils.TypeError.None Then GoTo Step_PlaceClamp

                    ' Too short lets the user place anyway (oMidLine is kept), skip this pipe, or
                    ' cancel everything.
                    If eTypeError = CsPlaceClampUtils.TypeError.TooShort Then
                        Dim oMessageBoxSup As New TaskDialog("Place sur une Face des colliers...")
                        Dim oResultDlgSup As TaskDialogResult = ShowErrorDialogPlaceWithError("Placer un collier sur la Face sélectionnée !.", sError, oMessageBoxSup)
                        If oResultDlgSup = TaskDialogResult.CommandLink1 Then GoTo Step_PlaceClamp ' Placer quand même le collier et Continuer...
                        If oResultDlgSup = TaskDialogResult.CommandLink2 Then Continue While ' Continuer en choisissant d'autres canalisations...
                        If oResultDlgSup = TaskDialogResult.CommandLink3 Then Return Result.Cancelled ' Tout Annuler...
                    ElseIf eTypeError = CsPlaceClampUtils.TypeError.IsParallel OrElse eTypeError = CsPlaceClampUtils.TypeError.IsPerpendicular Then
                        oMidLine = Nothing
                        Dim oMessageBoxInf As New TaskDialog("Place sur une Face des colliers...")
                        Dim oResultDlgInf As TaskDialogResult = ShowErrorDialogErrorOnly("Impossible de placer un collier sur la Face sélectionnée !.", sError, oMessageBoxInf)
                        If oResultDlgInf = TaskDialogResult.CommandLink1 Then Continue While ' Continuer en choisissant d'autres canalisations...
                        If oResultDlgInf = TaskDialogResult.CommandLink2 Then Return Result.Cancelled ' Tout Annuler...
                    End If
                Else
                    Dim oIntersectResult As SetComparisonResult = oGeoFace.Intersect(oListPipeOrDuct.Curve)
                    sError = "Aucune intersection entre le tuyau et la Face sélectionnée !." & vbCrLf & "L'ancrage du collier n'est pas perpendiculaire à la face ou en dehors de la face !."
                    Dim oMessageBox As New TaskDialog("Place sur une Face des colliers...")
                    Dim oResultDlg As TaskDialogResult = ShowErrorDialogErrorOnly("Impossible de placer un collier sur la Face sélectionnée !.", sError, oMessageBox)
                    ' Continue While returns to the pipe prompt without changing i.
                    If oResultDlg = TaskDialogResult.CommandLink1 Then Continue While ' Continuer avec ce code
                    If oResultDlg = TaskDialogResult.CommandLink2 Then Return Result.Cancelled ' Tout Annuler...
                End If

            End If
' Reached by the GoTo jumps above, and also by fall-through when no dialog branch left the loop.
Step_PlaceClamp:

            Dim FamSymbolFilter As FamilySymbol = Nothing ' bien le type de famille que vous voulez utiliser
            ' The clamp type is chosen by diameter in millimetres. If no matching type is found,
            ' the whole command ends as Cancelled.
            FamSymbolFilter = CsPlaceClampUtils.GetClampFamilySymbol(doc, csClampUtils, oListPipeOrDuct.DiameterInmm, SelectedConduitType.Pipe)
            ' Vérification s'il existe des instances de familles d'accessoires dans le document
            If FamSymbolFilter Is Nothing Then
                Return Result.Cancelled
            End If
            ' Démarre Transaction
            Dim tx As Transaction = New Transaction(doc)
            ' A failure rolls back only the current clamp; the exception text goes into message,
            ' which Revit shows for a Failed result.
            Try
                tx.Start("Place Clamp on midlle the Face")
                ' Calculer un point de placement sur le Connecteur...

                Dim vPlacePoint As XYZ = New XYZ(vProjectionPoint.X, vProjectionPoint.Y, vProjectionPoint.Z - oListPipeOrDuct.LevelPipe.ProjectElevation)
                Dim sPlacePoint As String = XyzToString(vPlacePoint, UnitDisplayType.Centimeters)
                ' Active la famille du type en cours choisie...
                FamSymbolFilter.Activate()
                Dim oNewFamInstance As FamilyInstance = doc.Create.NewFamilyInstance(vPlacePoint, FamSymbolFilter, oListPipeOrDuct.LevelPipe, Autodesk.Revit.DB.Structure.StructuralType.NonStructural)

                Dim oLocationPoint As LocationPoint = TryCast(oNewFamInstance.Location, LocationPoint)
                Dim sNewPointLocation As String = XyzToString(oLocationPoint.Point, UnitDisplayType.Centimeters)
                ' With manual regeneration, the location read before Regenerate may not yet
                ' reflect the placement, so it is read again afterwards.
                doc.Regenerate()
                oLocationPoint = TryCast(oNewFamInstance.Location, LocationPoint)
                sNewPointLocation = XyzToString(oLocationPoint.Point, UnitDisplayType.Centimeters)
                ' Change Diameter de la Famille Instance quelque soit le type...
                Dim pDiameter As Parameter = oNewFamInstance.LookupParameter("d")
                If Not (pDiameter Is Nothing) Then pDiameter.Set(oListPipeOrDuct.DiameterInFeet)
                ' Si la position du Collier n'est toujours pas la position du point de projection, on déplace de la même distance que le vecteur entre les deux points.
                If Not CsGeometrieUtils.IsEqual(oLocationPoint.Point, vProjectionPoint) Then
                    ' Moves by the vector between the two points, so the clamp origin ends on
                    ' vProjectionPoint.
                    oNewFamInstance.Location.Move(vProjectionPoint - oLocationPoint.Point)
                End If
                Dim currentTranform As Transform = oNewFamInstance.GetTransform()
                Dim itemTransform As Transform = Transform.Identity
                ' The connector's BasisZ points along the pipe, so it becomes the clamp's Z axis
                ' and the clamp wraps the pipe.
                Dim vCollectorOrientSel As XYZ = oListPipeOrDuct.NearConnector.CoordinateSystem.BasisZ
                Dim vCollectorOrientRef As XYZ = oListPipeOrDuct.NearConnector.CoordinateSystem.BasisY
                Dim vCollectorOrientBis As XYZ = oListPipeOrDuct.NearConnector.CoordinateSystem.BasisX
                ' Affecter le Transform au collier d'après les caractéristiques du Connector...
                itemTransform.BasisX = vCollectorOrientBis
                itemTransform.BasisY = vCollectorOrientRef
                itemTransform.BasisZ = vCollectorOrientSel
                itemTransform.Origin = vProjectionPoint
                CsTransformUtils.SetTransform(doc, oNewFamInstance, itemTransform)

                ' 3. Si oMidLine est correcte alors aligner le collier sur cette ligne (caractéristiques centre du tuyau à la face support travers du collier)...
                If oMidLine IsNot Nothing Then
                    ' Calcul de l'angle original
                    Dim dAngle As Double = oNewFamInstance.GetTransform.BasisY.AngleTo(oMidLine.GetEndPoint(1) - oMidLine.GetEndPoint(0))
                    Dim dAngleEnDegrees As Double = CsConvertUnitUtils.ConvertRadianToDegrees(dAngle)
                    ' Calcul de l'angle vers la LineMedium Pipe/PlanarFace...
                    Dim dAngleToMid As Double = CsGeometrieUtils.AdjustAngle(dAngle, oNewFamInstance.GetTransform().BasisY, oMidLine.GetEndPoint(1) - oMidLine.GetEndPoint(0), oNewFamInstance.GetTransform.BasisZ)
                    Dim dAngleToMidEnDegrees As Double = CsConvertUnitUtils.ConvertRadianToDegrees(dAngleToMid)
                    ' Create an axis vertically located to MedianCurve Connector
                    Dim AxisLine As Line = Line.CreateBound(oListPipeOrDuct.MedianLinePoint, oListPipeOrDuct.MedianLinePoint + oNewFamInstance.GetTransform.BasisZ)
                    ' Rotate neity on the vertical axis and breaking the plane;
                    ElementTransformUtils.RotateElement(doc, oNewFamInstance.Id, AxisLine, dAngleToMid)

                    ' Same 30 mm margin as the check above, in feet: a 0.5 ft pipe gives 0.25 +
                    ' 0.0984 = 0.348 ft. Shorter lines keep the family's default fixation.
                    If oMidLine.Length > (oListPipeOrDuct.DiameterInFeet / 2) + CsConvertUnitUtils.ConvertCmToFeet(3) Then
                        CsPlaceClampUtils.SetFixation(oNewFamInstance, oMidLine.Length, String.Empty)
                    End If
                End If

                tx.Commit()
            Catch ex As Exception
                tx.RollBack()
                message += ex.ToString()
                Return Result.Failed
            End Try
            i += 1
        End While

        Return Result.Succeeded
    End Function

    ' Obtains the coordinates of one of the points on the face that is attached to a reference
    Private Function GetFaceOrigin(Elm As Element, eReference As Reference) As XYZ
        ' Initialisation de la variables à renvoyer....
        Dim FaceSelectOrigin As New XYZ
        ' Cast the geometry to planar face
        Dim OpPlanarFace As PlanarFace = CType(Elm.GetGeometryObjectFromReference(eReference), PlanarFace)
        ' Vérifier si c'est une Family Element...
        Dim FamInstance As FamilyInstance = TryCast(Elm, FamilyInstance)
        ' False means the face belongs to shared symbol geometry in family coordinates, so the
        ' instance transform is needed to map it into the model.
        Dim UsesInstanceGeometry As Boolean = (FamInstance Is Nothing) OrElse ExporterIFCUtils.UsesInstanceGeometry(FamInstance) 'IsFamilyInstance
        If Not UsesInstanceGeometry Then
            ' On a une FacePlane de forme primaire : Extrusion
            Dim FaceTransform As Transform = FamInstance.GetTransform()
            ' Get the coordinates
            FaceSelectOrigin = FaceTransform.OfPoint(OpPlanarFace.Origin)
        End If
        ' Récupérer L'origine de la Face projeté sur le Family
        ' Return the coordinates
        Dim strOrigin As String = PointToString(FaceSelectOrigin, UnitDisplayType.Centimeters)
        Return FaceSelectOrigin
    End Function
#End Region


#Region "Availibility of button command..."
    ''' <summary>
    ''' Enabled only when a document is open and it is not a family document.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As Autodesk.Revit.UI.UIApplication, selectedCategories As Autodesk.Revit.DB.CategorySet) As Boolean Implements Autodesk.Revit.UI.IExternalCommandAvailability.IsCommandAvailable
        If (Not applicationData.ActiveUIDocument Is Nothing) Then
            Return (Not applicationData.ActiveUIDocument.Document.IsFamilyDocument)
        Else
            Return False
        End If
    End Function
#End Region

#Region "Show Dialog..."
    ' Display the feedback information in a task dialog...
    Private Function ShowErrorDialogErrorOnly(title As String, message As String, ByRef td As TaskDialog) As TaskDialogResult
        td.Id = "{696dfbf4-8d29-4457-a98b-444c6df850a0}"
        td.MainIcon = TaskDialogIcon.TaskDialogIconError
        td.TitleAutoPrefix = False
        ' With cancellation disabled and only command links offered, Show always returns one of
        ' the links.
        td.AllowCancellation = False
        td.MainInstruction = title
        td.MainContent = message
        td.ExpandedContent = "Impossible de placer un collier sur cette Face !."
        td.FooterText = "Choisissez l'action à exécuter..."
        ' Callers test CommandLink1 as continue and CommandLink2 as cancel all; reordering these
        ' links changes what Execute does.
        td.AddCommandLink(TaskDialogCommandLinkId.CommandLink1, "Continuer en choisissant d'autres canalisations...")
        td.AddCommandLink(TaskDialogCommandLinkId.CommandLink2, "Tout Annuler...")
        td.DefaultButton = TaskDialogResult.CommandLink1
        Return td.Show()
    End Function

    ' Display the feedback information in a task dialog...
    Private Function ShowErrorDialogPlaceWithError(title As String, message As String, ByRef td As TaskDialog) As TaskDialogResult
        td.Id = "{696dfbf4-8d29-4457-a98b-444c6df850a0}"
        td.MainIcon = TaskDialogIcon.TaskDialogIconWarning
        td.TitleAutoPrefix = False
        td.AllowCancellation = False
        td.MainInstruction = title
        td.MainContent = message
        td.ExpandedContent = "Placer un collier sur cette Face !."
        td.FooterText = "Choisissez l'action à exécuter..."
        ' Callers test CommandLink1 as place anyway, CommandLink2 as skip this pipe and
        ' CommandLink3 as cancel all.
        td.AddCommandLink(TaskDialogCommandLinkId.CommandLink1, "Placer quand même le collier et Continuer...")
        td.AddCommandLink(TaskDialogCommandLinkId.CommandLink2, "Continuer en choisissant d'autres canalisations...")
        td.AddCommandLink(TaskDialogCommandLinkId.CommandLink3, "Tout Annuler...")
        td.DefaultButton = TaskDialogResult.CommandLink1
        Return td.Show()
    End Function
#End Region
End Class
End Namespace
