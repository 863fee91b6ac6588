' Places an instance of a pipe-fitting family whose name contains "XYZ SCU" on the connector
' nearest to the user's click, oriented like that connector. The symbol is looked up before the
' pick, so the command can stop without asking for input. The pick gives the connector and a
' level, taken either from a FamilyInstance or from a pipe. Inside one transaction the symbol is
' activated and the instance is created at the origin on that level and regenerated. It then gets
' the connector's coordinate system through CsTransformUtils.SetTransform and is moved onto the
' connector origin.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI.Selection

Imports gravity.API.Common

<TransactionAttribute(TransactionMode.Manual)> _
<RegenerationAttribute(RegenerationOption.Manual)> _
<JournalingAttribute(JournalingMode.NoCommandData)> _
Public Class CmdPlaceNewXYZ_OnConnector : Implements IExternalCommand : Implements IExternalCommandAvailability

    ''' <summary>
    ''' This is the built-in pipe diameter parameter, read from the picked pipe in the
    ''' OST_PipeCurves branch.
    ''' </summary>
    Private Const BipDiameter As BuiltInParameter = BuiltInParameter.RBS_PIPE_DIAMETER_PARAM

    Public Function Execute(ByVal CommandData As Autodesk.Revit.UI.ExternalCommandData, _
                              ByRef Message As String, _
                              ByVal Elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result _
 Implements Autodesk.Revit.UI.IExternalCommand.Execute

        Dim uiapp As UIApplication = CommandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Application = uiapp.Application
        Dim doc As Document = uidoc.Document

        Dim Familly As FamilyInstance = Nothing
        Dim Connector As Connector = Nothing
        Dim Element As Element
        Dim FamilySymbol As FamilySymbol = Nothing
        Dim LevelId As ElementId = ElementId.InvalidElementId
        Dim LevelIdFitting As ElementId = ElementId.InvalidElementId
        Dim Location_SelectedPoint As LocationPoint = Nothing
        Dim PickObjectMessage As String = String.Empty
        Dim activeView As View = uidoc.ActiveView
        Dim pickType As ObjectType = GetViewType(activeView, PickObjectMessage)

        Try
            '' Testes de recherche de la famille portant le non XYZ SCU Dans le document.
            Dim XYZ_FamilyName As String = "XYZ SCU"

            ' The dialog is built in advance and shown only when no matching symbol is found.
            Dim DlgSearchXYZ_Fail As New TaskDialog("Recherche XYZ")
            DlgSearchXYZ_Fail.MainIcon = TaskDialogIcon.TaskDialogIconInformation
            DlgSearchXYZ_Fail.MainContent = "Aucun élément XYZ n'a été trouvé dans ce document !."

            ' Contains is a case-sensitive substring test, so "XYZ SCU 2" matches but "xyz scu"
            ' does not. If several symbols match, FirstOrDefault takes whichever one the collector
            ' returns first.
            FamilySymbol = (From fstyp As FamilySymbol In New FilteredElementCollector(doc) _
                            .OfClass(GetType(FamilySymbol)).OfCategory(BuiltInCategory.OST_PipeFitting) _
                            Where fstyp.Family.Name.Contains(XYZ_FamilyName)).FirstOrDefault()

            '' On verifi d'abord si la famille existe dans le document.
            If IsNothing(FamilySymbol) Then
                DlgSearchXYZ_Fail.Show()
                Return Result.Cancelled
            End If


            '' Demander à l'utilisateur de selectionner un point de clique
            '' pour récuperer toutes les informations dont on a besoin.
            Try

                ' This pick always takes whole elements with a fixed prompt, whatever the active
                ' view type.
                Dim Reference As Reference = uidoc.Selection.PickObject(ObjectType.Element, New FittingAndPipeAndFixturesSelectionFilter(), _
                                                                        "Sélectionnez le raccord de canalisation ou un Tuyau en cliquant près d'un connecteur...")

                If Not IsNothing(Reference) Then

                    Dim PointSelected As Autodesk.Revit.DB.XYZ = Reference.GlobalPoint
                    Dim SPoint As String = CsGeometrieUtils.PointToString(PointSelected, UnitDisplayType.FractionalFeet)
                    Element = doc.GetElement(Reference.ElementId)

                    ' The category decides where the connector and level come from: fittings,
                    ' accessories and fixtures use the instance's LevelId, and pipes use their
                    ' ReferenceLevel. A category that matches no Case leaves Connector as Nothing
                    ' and LevelIdFitting invalid.
                    Select Case CType(Element.Category.Id.Value, BuiltInCategory)
                        Case BuiltInCategory.OST_PipeAccessory, _
                                BuiltInCategory.OST_PipeFitting, _
                                BuiltInCategory.OST_PlumbingFixtures

                            Familly = CType(Element, FamilyInstance)
                            LevelIdFitting = Familly.LevelId
                            '' On récupère le connecteur le plus proche du Point de clique sélectionné.
                            Connector = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetFisConnectors(Familly), PointSelected)
                            Dim Radius As Double = Connector.Radius

                        Case BuiltInCategory.OST_PipeCurves
                            Dim Pipe As Plumbing.Pipe = CType(Element, Plumbing.Pipe)

                            LevelIdFitting = Pipe.ReferenceLevel.Id
                            '' On récupère le connecteur le plus proche du Point de clique sélectionné.
                            Connector = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetPipeConnectors(Pipe), PointSelected)

                            Dim Diameter As Double = Pipe.Parameter(BipDiameter).AsDouble

                    End Select


                Else
                    Return Result.Cancelled
                End If

            Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
                Return Result.Cancelled
            End Try

            ' Using disposes the transaction on every exit path, including the Return inside the
            ' Catch.
            Using Trans As New Transaction(doc)

                Try

                    Trans.Start("Place New XYZ On Connector")
                    ' An inactive FamilySymbol cannot be placed, so Activate runs inside the open
                    ' transaction before NewFamilyInstance.
                    FamilySymbol.Activate()
                    ' TryCast returns Nothing when the id points to nothing or to an element that
                    ' is not a Level.
                    Dim LevelFitting As Level = TryCast(doc.GetElement(LevelIdFitting), Level)
                    ' The instance is created at (0,0,0) on the fitting's or pipe's level, and the
                    ' move further down brings it to the connector.
                    Dim createdXYZ As FamilyInstance = doc.Create.NewFamilyInstance(New Autodesk.Revit.DB.XYZ(), FamilySymbol, LevelFitting, Autodesk.Revit.DB.Structure.StructuralType.NonStructural)
                    Location_SelectedPoint = TryCast(createdXYZ.Location, LocationPoint)
                    Location_SelectedPoint.Point.XyzToString(UnitDisplayType.Metric)

                    ' Regenerate brings the new instance's location up to date, so the
                    ' LocationPoint read next reflects where it was placed.
                    doc.Regenerate()

                    Location_SelectedPoint = TryCast(createdXYZ.Location, LocationPoint)
                    Location_SelectedPoint.Point.XyzToString(UnitDisplayType.Metric)

                    Dim LevelId_XYZ As ElementId = CsLevelUtility.GetLevelId(createdXYZ)
                    Dim IdentityTransform As Transform = Transform.Identity
                    Dim Transformation As Transform = Transform.Identity

                    '' On récupère les directions et l'origine de la transfomation 
                    '' qui sera appliquer à l'element crée à l'aide de celle de la canalisation selectionné.
                    Dim TX_BasisX As XYZ = Connector.CoordinateSystem.BasisX
                    Dim TX_BasisZ As XYZ = Connector.CoordinateSystem.BasisZ
                    Dim TX_BasisY As XYZ = Connector.CoordinateSystem.BasisY

                    ' The connector's three basis vectors are copied onto an identity Transform
                    ' and its origin is set to the connector origin, so the new instance takes the
                    ' connector's full orientation.
                    Transformation.BasisX = TX_BasisX
                    Transformation.BasisY = TX_BasisY
                    Transformation.BasisZ = TX_BasisZ
                    Transformation.Origin = Connector.Origin  '' pour l'affichage du widget dans l'element transformé.

                    ' SetTransform applies the built transform to the created instance inside the
                    ' same open transaction.
                    CsTransformUtils.SetTransform(doc, createdXYZ, Transformation)


                    '' Application de la translation dans la direction du Point d'origine 
                    '' du connecteur Selected de la canalisation.

                    Dim DirectionVector As XYZ = Connector.Origin - Location_SelectedPoint.Point
                    ' The move vector is the connector origin minus the location point. For
                    ' example, a location at (0,0,0) and an origin at (10,5,3) give a move of
                    ' (10,5,3), which puts the location point on the connector.
                    createdXYZ.Location.Move(DirectionVector)

                    ' The commit happens only after creation, orientation and move have all
                    ' succeeded.
                    Trans.Commit()

                Catch exp As Exception
                    ' RollBack removes the created instance and any partial changes before the
                    ' error message appears.
                    Trans.RollBack()

                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, exp.Message)
                    Return Result.Failed
                End Try
            End Using

            Return Result.Succeeded

        Catch ex As Exception
            Message = ex.ToString()
            Return Result.Failed
        End Try
    End Function

    ''' <summary>
    ''' Returns False with no active document, and otherwise True only for project documents.
    ''' </summary>
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, _
                                            ByVal selectedCategories As CategorySet) As Boolean _
    Implements IExternalCommandAvailability.IsCommandAvailable

        If Not IsNothing(applicationData.ActiveUIDocument) Then
            IsCommandAvailable = (Not applicationData.ActiveUIDocument.Document.IsFamilyDocument())
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Uses the same view mapping as the other commands, except that CeilingPlan has an empty Case.
    ''' Ceiling plans therefore get ObjectType.Nothing and an empty prompt, just like unlisted
    ''' views.
    ''' </summary>
    Private Function GetViewType(ByVal currentView As View, ByRef PickObjectMessage As String) As ObjectType
        Dim selectionType As ObjectType = ObjectType.[Nothing]
        Select Case currentView.ViewType
            Case ViewType.FloorPlan, ViewType.ThreeD
                selectionType = ObjectType.Element
                PickObjectMessage = "Sélectionnez l'élément cible (Raccord, Tuyau ou Element sanitaire) en cliquant près d'un connecteur..."
            Case ViewType.Elevation, ViewType.Section
                selectionType = ObjectType.PointOnElement
                PickObjectMessage = "Sélectionnez sur l'élément cible (Raccord, Tuyau ou Element sanitaire) un point près d'un connecteur..."
            Case ViewType.CeilingPlan
        End Select

        GetViewType = selectionType

    End Function

End Class
