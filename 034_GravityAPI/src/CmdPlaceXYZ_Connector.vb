' Builds a transform from a connector on a second element and passes it, with a first picked
' family instance, to CsTransformUtils.SetTransform. The first pick always selects a whole element
' through FittingSelectionFilter. The second pick uses the selection mode and prompt that
' GetViewType chooses for the active view. CsConnectorUtils then finds the connector nearest the
' picked point on a fitting, fixture, accessory or pipe. The transform copies that connector's
' coordinate system and is applied with index 0, 1 and 2 inside one transaction.
#Region "Imports"
Imports Autodesk.Revit
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Fabrication
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common
#End Region

''' <summary>
''' Manual transaction mode means Revit opens no transaction for this command, so Execute must start
''' and commit its own before it changes the model.
''' </summary>
<TransactionAttribute(TransactionMode.Manual), _
RegenerationAttribute(RegenerationOption.Manual), JournalingAttribute(JournalingMode.NoCommandData)> _
Public Class CmdPlaceXYZ_Connector
    Implements Autodesk.Revit.UI.IExternalCommand
    Implements IExternalCommandAvailability

#Region "Methods"
    Public Function Execute(ByVal CommandData As Autodesk.Revit.UI.ExternalCommandData, ByRef Message As String, ByVal Elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result _
    Implements Autodesk.Revit.UI.IExternalCommand.Execute
        Dim UiApp As Autodesk.Revit.UI.UIApplication = CommandData.Application
        Dim UiDoc As Autodesk.Revit.UI.UIDocument = UiApp.ActiveUIDocument
        Dim RvtApp As Autodesk.Revit.ApplicationServices.Application = UiApp.Application
        Dim Doc As Autodesk.Revit.DB.Document = UiDoc.Document
        Dim Refer As Autodesk.Revit.DB.Reference

        '
        ' Objects dans la Vue Active.
        '
        '
        Dim elem As Element
        Dim e1 As Autodesk.Revit.DB.FamilyInstance = Nothing
        Dim e2 As Autodesk.Revit.DB.FamilyInstance = Nothing
        Dim Cn2 As Connector = Nothing
        Dim PickObjectMessage As String = String.Empty
        Dim uiView As View = UiDoc.ActiveView

        ' GetViewType runs before any pick. It returns the selection mode for the second pick and
        ' fills PickObjectMessage by reference.
        Dim ObjectType As Autodesk.Revit.UI.Selection.ObjectType = _
                        GetViewType(uiView, PickObjectMessage)

        Try
            ' --------------------------------------------------------
            '   Sélectionnez le premier Objet (Depart).
            '--------------------------------------------------------
            Try
                ' Unlike the second pick, this one uses Element mode whatever the view type.
                Refer = UiDoc.Selection().PickObject(Autodesk.Revit.UI.Selection.ObjectType.Element, _
                                                     New FittingSelectionFilter(), _
                                                    "Sélectionnez le premier élément...")
                If Refer Is Nothing Then
                    Return Autodesk.Revit.UI.Result.Cancelled
                Else
                    ' Puoint de Selection.
                    Dim Pt0 As XYZ = Refer.GlobalPoint
                    Dim StrPoint As String = CsGeometrieUtils.PointToString(Pt0, UnitDisplayType.Internal)

                    ' If the picked element is not a FamilyInstance, CType throws, and the outer
                    ' handler returns Failed with the exception text in Message.
                    e1 = CType(Doc.GetElement(Refer.ElementId), Autodesk.Revit.DB.FamilyInstance)
                    Dim LevId As ElementId = CsLevelUtility.GetLevelId(e1)
               End If

            Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
                Return Autodesk.Revit.UI.Result.Cancelled
            End Try

            ' --------------------------------------------------------
            '   Sélectionnez sur deuxième Objet (Destination).
            '--------------------------------------------------------
            Try
                ' In elevation and section views this pick is PointOnElement, so GlobalPoint lies
                ' on the element's surface. That point drives the nearest-connector search.
                Refer = UiDoc.Selection().PickObject(ObjectType, New FittingAndPipeAndFixturesSelectionFilter(), PickObjectMessage)

                If Refer Is Nothing Then
                    Return Autodesk.Revit.UI.Result.Cancelled
                End If

                ' Obtenir l'Objet sélectionnée par Reference.
                Dim pt As XYZ = Refer.GlobalPoint
                Dim strPoint2 As String = CsGeometrieUtils.PointToString(pt, UnitDisplayType.Internal)
                elem = Doc.GetElement(Refer.ElementId)

                ' -----------------------------------------------------------------
                ' Vérifie le type de categorie  "Raccords , Tuyaux, Appareils Sanitaires". 
                '------------------------------------------------------------------
                '
                Dim categoryid As BuiltInCategory = CType(elem.Category.Id.Value, BuiltInCategory)
                ' Categories outside the listed cases leave Cn2 as Nothing. The command then skips
                ' the transaction and still reports Succeeded.
                Select Case categoryid
                    '
                    ' Elements Raccord.
                    '
                    Case BuiltInCategory.OST_PipeFitting, _
                         BuiltInCategory.OST_PlumbingFixtures, _
                         BuiltInCategory.OST_PipeAccessory
                        e2 = CType(elem, Autodesk.Revit.DB.FamilyInstance)
                        ' The same fitting picked twice is refused before any connector search.
                        If e1.Id.Equals(e2.Id) Then
                            Message = My.Resources.Cls_ElementMustDifferent
                            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                            Return Result.Cancelled
                        End If
                        ' Return si element n'a pas de connecteur  par ref.
                        Cn2 = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetFisConnectors(e2), pt)
                        If Cn2 Is Nothing Then
                            Message = "Cet élément ne contient pas de connecteur !."
                            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                            Return Result.Cancelled
                        End If
                        Dim LevId As ElementId = CsLevelUtility.GetLevelId(e2)
                        Dim PtCenter As Location = e2.Location

                        '
                        ' Tuyau
                        '
                    Case BuiltInCategory.OST_PipeCurves
                        Dim Pipe2 As Autodesk.Revit.DB.Plumbing.Pipe = CType(elem, Autodesk.Revit.DB.Plumbing.Pipe)
                        ' Return si element n'a pas de connecteur  par ref.
                        Cn2 = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetPipeConnectors(Pipe2), pt)
                        Dim LevId As ElementId
                        ' A LevelId of -1 is the invalid id, so the level falls back to the pipe's
                        ' start-level parameter.
                        If Pipe2.LevelId.Value = -1 Then
                            LevId = Pipe2.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId
                        End If

                End Select
            Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
                Return Autodesk.Revit.UI.Result.Cancelled
            End Try

            ' point de Connexion
            If Cn2 IsNot Nothing Then
                Using Trans As New Transaction(Doc)
                    Try


                        Trans.Start("Place XYZ Connector")


                        Dim famOrig = Transform.Identity
                        Dim Trans1 = Transform.Identity
                        Dim ind As Integer = 0
                        Dim f1 As XYZ
                        Dim f2 As XYZ
                        Dim f3 As XYZ

                        ' f2 holds BasisZ and f3 holds BasisY, but the assignments below put each
                        ' back on its own axis. Trans1 therefore reproduces the connector's
                        ' coordinate system, with its origin at Cn2.Origin.
                        f1 = Cn2.CoordinateSystem.BasisX
                        f2 = Cn2.CoordinateSystem.BasisZ
                        f3 = Cn2.CoordinateSystem.BasisY
                        Trans1.BasisX = f1
                        Trans1.BasisY = f3
                        Trans1.BasisZ = f2
                        Trans1.Origin = Cn2.Origin
                        ind = 0
                        ' The three calls with indices 0, 1 and 2 share one transaction, so an
                        ' exception in any of them rolls back all three.
                        CsTransformUtils.SetTransform(Doc, e1, ind, Trans1)
                        ind = 1
                        CsTransformUtils.SetTransform(Doc, e1, ind, Trans1)
                        ind = 2
                        CsTransformUtils.SetTransform(Doc, e1, ind, Trans1)

                        Trans.Commit()
                    Catch Ex As Exception
                        ' RollBack undoes every SetTransform call already made, and the exception
                        ' text is shown before Failed is returned.
                        Trans.RollBack()
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Ex.Message)
                        Return Autodesk.Revit.UI.Result.Failed
                    End Try
                End Using
            End If
            Return Autodesk.Revit.UI.Result.Succeeded
        Catch Ex As Exception
            ' ToString includes the exception type and stack trace, which Revit reports to the
            ' user when Failed is returned.
            Message = Ex.ToString()
            Return Autodesk.Revit.UI.Result.Failed
        End Try

    End Function

    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean _
    Implements IExternalCommandAvailability.IsCommandAvailable
        ' The command is greyed out when no document is open or when a family document is active.
        ' The selected categories play no part.
        If Not applicationData.ActiveUIDocument Is Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If
    End Function

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Ceiling plans and all other view types use the same whole-element pick and prompt as floor
    ''' plans.
    ''' </summary>
    Private Function GetViewType(ByVal activeView As View, ByRef PickObjectMessage As String) As Autodesk.Revit.UI.Selection.ObjectType

        ' The starting value is overwritten in every branch, including Case Else, so it is never
        ' returned.
        Dim ObjectType_ As Autodesk.Revit.UI.Selection.ObjectType = Autodesk.Revit.UI.Selection.ObjectType.[Nothing]

        Select Case activeView.ViewType
            Case ViewType.FloorPlan, ViewType.ThreeD
                ObjectType_ = Autodesk.Revit.UI.Selection.ObjectType.Element
                PickObjectMessage = "Sélectionnez l'élément cible (Raccord, Tuyau ou Element sanitaire) en cliquant près d'un connecteur..."

            Case ViewType.Elevation, ViewType.Section
                ' Elevations and sections ask for a point on the target, so the search starts from
                ' where the user clicked on the element itself.
                ObjectType_ = Autodesk.Revit.UI.Selection.ObjectType.PointOnElement
                PickObjectMessage = "Sélectionnez sur l'élément cible (Raccord, Tuyau ou Element sanitaire) un point près d'un connecteur..."

            Case Else
                ObjectType_ = Autodesk.Revit.UI.Selection.ObjectType.Element
                PickObjectMessage = "Sélectionnez l'élément cible (Raccord, Tuyau ou Element sanitaire) en cliquant près d'un connecteur..."

        End Select
        Return ObjectType_
    End Function

#End Region
End Class
