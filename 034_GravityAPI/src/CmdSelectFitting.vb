' Reports details of the fitting connector nearest to a picked point. Execute lets the user pick
' an element through FittingConnectedSelectionFilter and shows the pick point. It then collects
' the picked family instance's connectors and chooses the one closest to that point. That
' connector's type, diameter, angle and origin go into Message and a dialog.
Imports Autodesk.Revit.Attributes
#Region "Namespaces"
Imports Autodesk.Revit.DB
Imports Gravity.API.Common
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
#End Region

<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdSelectFitting
    Implements IExternalCommand

    Public Function Execute(ByVal CommandData As ExternalCommandData,
                ByRef Message As String,
                ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute
        ' Get application and document objects
        Dim uiApp As UIApplication = CommandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
        Dim doc As Document = uiDoc.Document

        Try
            Dim PickedRef = uiDoc.Selection.PickObject(ObjectType.Element,
                                                       New FittingConnectedSelectionFilter(),
                                                       "Sélectionnez un Raccord de canalisation...")

            ' GlobalPoint is the clicked point on the element in model coordinates; it drives the
            ' connector choice below.
            Dim PickPoint As XYZ = PickedRef.GlobalPoint
            Dim PickPointStr As String = PickPoint.PointToString()

            TaskDialog.Show("Gravity", "Location pick point : " & PickPointStr)

            Dim Connectors_1 = CsConnectorUtils.GetFisConnectors(CType(doc.GetElement(PickedRef.ElementId), FamilyInstance))
            Dim ConnectorNearToPickPoint As Connector = CsConnectorUtils.GetNearConnector(Connectors_1, PickPoint)

            ' When no connector is found, the command still succeeds but shows no connector
            ' dialog.
            If ConnectorNearToPickPoint IsNot Nothing Then
                Message = "Type de Connection est : " & ConnectorNearToPickPoint.ConnectorType.ToString()
                ' The diameter is twice the connector radius, so a radius of 0.05 internal units
                ' gives 0.1 before CsConvertUnitUtils converts it for the mm label.
                Message = Message & vbCrLf & "Diamètre : " & CsConvertUnitUtils.ConvertValueFromInternalUnits(ConnectorNearToPickPoint.Radius * 2).ToString() & "mm"
                Message = Message & vbCrLf & "Angle : " & CsConvertUnitUtils.ConvertRadianToDegrees(ConnectorNearToPickPoint.Angle).ToString() & "°"
                Message = Message & vbCrLf & "Origine : " & ConnectorNearToPickPoint.Origin.PointToString()

                TaskDialog.Show("Infos connecteur le plus proche", Message)
            End If

            Return Result.Succeeded

        Catch ex As Exception
            ' Any exception, including the OperationCanceledException thrown when the pick is
            ' cancelled, becomes Failed with its text in Message.
            Message = ex.Message
            Return Result.Failed
        End Try

    End Function

End Class
