' Reorients a picked pipe fitting to a plane defined by three points entered in a coordinate
' dialog. The points default to (0,0,0), (50,0,0) and (100,25,20) cm converted to feet, and are
' replaced only when the dialog returns OK. In one transaction the plane becomes the active view's
' sketch plane, and the fitting gets a transform whose axes are the plane's X vector, Y vector and
' normal.
Imports System.IO
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.DB.Electrical
Imports Autodesk.Revit.DB.Architecture
Imports Autodesk.Revit.UI.Selection

Imports Gravity.WIN.Common

Imports Gravity.API.Common

<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.NoCommandData)>
Public Class CmdAlignInstanceToPlane
    Implements Autodesk.Revit.UI.IExternalCommand
    Public Function Execute(ByVal CommandData As Autodesk.Revit.UI.ExternalCommandData,
                            ByRef Message As String,
                            ByVal Elements As Autodesk.Revit.DB.ElementSet) _
        As Autodesk.Revit.UI.Result _
        Implements Autodesk.Revit.UI.IExternalCommand.Execute

        Dim uiApp As UIApplication = CommandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim Application As Application = uiApp.Application
        Dim Document As Document = uiDoc.Document

        Dim iRef As Reference = Nothing
        ' Sélectionner le fitting
        Try
            ' Cancelling the pick leaves iRef as Nothing, which the check below turns into
            ' Cancelled.
            iRef = uiDoc.Selection.PickObject(ObjectType.Element, New FittingSelectionFilter, "Sélectionnez un Raccord de canalisation...")
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            iRef = Nothing
        End Try
        If iRef Is Nothing Then Return Result.Cancelled

        Dim familyInst As FamilyInstance = Document.GetElement(iRef.ElementId)
        Dim cons As ConnectorSet = familyInst.MEPModel.ConnectorManager.Connectors

        Dim PointM As XYZ = CsGeometrieUtils.PointCmToFeet(0, 0, 0)
        Dim PointN As XYZ = CsGeometrieUtils.PointCmToFeet(50, 0, 0)
        Dim PointP As XYZ = CsGeometrieUtils.PointCmToFeet(100, 25, 20)

        ' The Revit main window handle is passed as the dialog's owner window.
        Dim handelPrt As IntPtr = uiApp.MainWindowHandle

        Dim CoordWnd As New CFCoordinateXYZ(uiApp.Application.VersionNumber)

        CoordWnd.NbPoints = 3
        CoordWnd.ShowDialog(New WindowHandle(handelPrt))

        ' Any result other than OK or Cancel keeps the default points.
        Select Case CoordWnd.DialogResult
            Case System.Windows.Forms.DialogResult.OK
                PointM = CoordWnd.Point_1
                PointN = CoordWnd.Point_2
                PointP = CoordWnd.Point_3

            Case System.Windows.Forms.DialogResult.Cancel
                CoordWnd.Dispose()
                Return Result.Cancelled
        End Select
        CoordWnd.Dispose()
        CoordWnd = Nothing

        ' The three points must not lie on one line for a plane to exist. With the defaults, the
        ' cross product of N−M and P−M gives a normal parallel to (0,-4,5).
        Dim myPlane As Plane = Plane.CreateByThreePoints(PointM, PointN, PointP)
        ' Transform.Identity starts with a zero origin, and only the basis vectors are changed, so
        ' this transform carries orientation only.
        Dim myTransform As Transform = Transform.Identity

        myTransform.BasisX = myPlane.XVec
        myTransform.BasisY = myPlane.YVec
        myTransform.BasisZ = myPlane.Normal

        Using Trans As New Transaction(Document, "Aligne Instance sur un Plan")
            Try
                Trans.Start()
                ' The new sketch plane is shown as the active work plane, so the target plane is
                ' visible in the view.
                Dim esketchPlane As SketchPlane = SketchPlane.Create(Document, myPlane)
                uiDoc.ActiveView.SketchPlane = esketchPlane
                uiDoc.ActiveView.ShowActiveWorkPlane()

                Dim C_Transform As Transform = Transform.Identity

                CsTransformUtils.SetTransform(Document, familyInst, myTransform)
                Trans.Commit()

            Catch ex As Exception

                Trans.RollBack()
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                Return Autodesk.Revit.UI.Result.Failed
            End Try

        End Using

        Return Autodesk.Revit.UI.Result.Succeeded
    End Function

End Class
