' Lets the user pick a fitting or fixture close to one of its connectors and then a pipe, and
' moves the pipe sideways so its centerline runs along that connector's axis. SelectNearConnector
' turns the first pick into a connector, its owner instance and a diameter. The pipe must be a
' different element from the fitting and must be parallel to the connector's Z axis. The pipe's
' centerline origin is projected onto the unbounded connector axis, and the pipe is moved by the
' offset between them. Outside 3D views, the move and an alignment to a new reference plane on
' that axis are made in the same transaction.
Option Compare Text
#Region "Imports"
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.Attributes
Imports Gravity.API.Common
#End Region ' Imports

#Region "CmdAlignPipeToFitting"
''' <summary>
''' Manual mode means Revit opens no transaction for the command, so Execute creates and commits its
''' own.
''' </summary>
<TransactionAttribute(TransactionMode.Manual)>
Public Class CmdAlignPipeToFitting
    Implements IExternalCommand, IExternalCommandAvailability

#Region "Members"

    Const _prompt As String = ""
#End Region ' Members

#Region "IExternalCommand Members"

    ''' <summary>
    ''' Returns Cancelled when a pick is aborted, when an element of the wrong kind is picked or
    ''' when a check fails. Returns Failed, with the transaction rolled back, when the model edit
    ''' throws.
    ''' </summary>
    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements Autodesk.Revit.UI.IExternalCommand.Execute

        Dim uiapp As UIApplication = commandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim doc As Document = uidoc.Document
        Dim mainWindowHandle As IntPtr = uiapp.MainWindowHandle

        Dim instance As FamilyInstance = Nothing

        Dim oTuyauLine As Line
        Dim lRefFormule As Line

        Dim connectir As Connector = Nothing
        Dim Conns As ConnectorSet

        Dim InsertRefPlan As ReferencePlane
        Dim InsertRef As Reference
        Dim iInsertRefPlan As ReferencePlane


        Dim oLocationTube As Line
        Dim rPipemep As Reference
        Dim oTuyauDirectionMEP As XYZ
        Dim ePipe As Plumbing.Pipe
        Dim SystemName As String
        Dim Sysid As ElementId
        Dim TypeId As ElementId

        Dim Namesystem As String
        Dim NamedSystemId As ElementId

        ' Built on the active UI document before any pick, then reused to turn the fitting pick
        ' into a connector.
        Dim SelNearConnector As New SelectNearConnector(uidoc)
        Dim coordinates As String = String.Empty
        Dim point As XYZ

        Dim tuyau As Element = Nothing

        Dim forcedOffset As Double = 0
        Dim isOffset As Boolean = True
        Dim Output As String = String.Empty

        Dim elementCurve As Double

        Dim family As Family = Nothing

        ' Pick a fitting near one of its connectors
        Try

            'PickObject(ObjectType objectType, ISelectionFilter selectionFilter, String statusPrompt)
            Dim reference As Reference = uidoc.Selection.PickObject(ObjectType.Element, New FittingAndFixturesSelectionFilter(), My.Resources.Cls_SelectFittingNearConnector)

            ' Escaping the pick throws OperationCanceledException, which the Catch below turns
            ' into Cancelled.
            If reference IsNot Nothing Then

                ' Yields Nothing when no connector is resolved for the pick. The instance, element
                ' and diameter are only read after a connector is found.
                connectir = SelNearConnector.SelNearConnector(reference)

                If (connectir IsNot Nothing) Then

                    tuyau = SelNearConnector.Element
                    instance = SelNearConnector.FamilyInstance

                    Dim location As Location = instance.Location

                    elementCurve = SelNearConnector.Diameter

                Else
                    Return Result.Cancelled

                End If


            Else
                Return Result.Cancelled

            End If

        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException

            Return Result.Cancelled
        End Try

        Dim rPipemep1 As Reference
        Dim ePipemep1 As Element
        Dim oTuyauLocation1 As LocationCurve
        Dim oTuyauDirection1 As XYZ

        Try
            ' Second pick: the pipe that will be moved onto the fitting's connector axis.
            rPipemep1 = uidoc.Selection.PickObject(ObjectType.Element, New PipeSelectionFilter(), My.Resources.Cls_SelectThePipe)
            If rPipemep1 IsNot Nothing Then
                coordinates = CsGeometrieUtils.PointToString(rPipemep1.GlobalPoint, UnitDisplayType.Internal)
                ePipemep1 = doc.GetElement(rPipemep1.ElementId)

                ' The category is checked again before the DirectCast, so a non-pipe element
                ' returns Cancelled instead of throwing an invalid cast.
                If ePipemep1.Category.Id.Value = BuiltInCategory.OST_PipeCurves Then
                    ePipe = DirectCast(ePipemep1, Plumbing.Pipe)
                Else
                    Return Result.Cancelled
                End If

            Else
                Return Result.Cancelled
            End If

        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        If ePipe.MEPSystem IsNot Nothing Then
            TypeId = ePipe.MEPSystem.GetTypeId
            Sysid = ePipe.MEPSystem.Id

            Dim pipeSystemName As String = ePipe.MEPSystem.Name


            SystemName = PipeUtils.GetSystemPipe(uidoc, Sysid)
            SystemName = PipeUtils.GetSystemPipe(uidoc, TypeId)
            NamedSystemId = PipeUtils.GetNamedSystemPipe(uidoc, pipeSystemName)
        End If

        If (instance IsNot Nothing) Then
            ' Rejects the case where the fitting instance and the pipe are the same element.
            If instance.Id.Equals(ePipe.Id) Then

                message = My.Resources.Cls_ElementMustDifferent
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, message)
                Return Result.Cancelled

            End If
        End If

        ' The move below only shifts the pipe sideways and never rotates it. The pipe must already
        ' point along the connector's Z axis for it to end up on that axis.
        If Not PipeIsParallelToFitting(ePipe, connectir) Then
            message = My.Resources.Cls_ElementMustPerpendicular
            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, message)
            Return Result.Cancelled
        End If

        Dim actived As View  '"Vue active"

        Dim CurrentDoc As Document = uidoc.Document()
        Dim ActiveView As View = CurrentDoc.ActiveView
        actived = ActiveView

        Dim curveTubeRef As Reference
        Dim lCorrect As Line
        Dim point2 As XYZ
        Dim oTuyauDirection As XYZ

        ' The pipe's origin and reference come from this centerline. A pipe without one ends the
        ' command before anything is changed.
        oLocationTube = PipeUtils.GetPipeCenterline(ePipe)
        If oLocationTube Is Nothing Then
            Return Result.Cancelled
        End If

        ' Defines the connector axis from its origin to one unit along its BasisZ, which is the
        ' direction the connector faces.
        Dim line2 As Line = Line.CreateBound(connectir.Origin, (connectir.Origin + connectir.CoordinateSystem.BasisZ))
        If line2 Is Nothing Then
            Return Result.Cancelled
        End If

        ' Cloned and unbound so the projection can land anywhere on the infinite axis, not only on
        ' the short segment built above.
        Dim curve As Curve = line2.Clone()
        curve.MakeUnbound()
        Dim intersectResult = curve.Project(oLocationTube.Origin)

        ' With no projection, the command ends here without moving anything and still reports
        ' Succeeded.
        If intersectResult Is Nothing Then
            Return Result.Succeeded
        End If

        ' Example: connector at (0,0,0) with BasisZ (1,0,0), pipe origin at (5,2,0). Point1 is
        ' (5,0,0), point3 is (0,2,0), and the negated vector (0,-2,0) brings the pipe origin onto
        ' the axis.
        Dim Point1 As XYZ = intersectResult.XYZPoint
        Dim point3 = oLocationTube.Origin - Point1
        Dim translationVectorMirror = point3.Negate()

        ' The move, the reference plane and the alignment share one transaction, so a failure in
        ' any of them undoes them all.
        Using TransNewAlign = New Transaction(doc)
            Try


                TransNewAlign.Start(My.Resources.Cls_Trans_CmdAlignPipeToFitting_Title)
                ElementTransformUtils.MoveElement(doc, ePipe.Id, translationVectorMirror)

                ' Alignments are only created outside 3D views. In a 3D view the pipe is moved but
                ' not locked to the connector.
                If actived.ViewType <> ViewType.ThreeD Then

                    ' Runs inside the open transaction because it creates a reference plane
                    ' element. When it returns Nothing, the move is kept and no alignment is made.
                    Dim ReferencePL As Reference = GetReference(doc, connectir)
                    If ReferencePL IsNot Nothing Then
                        doc.Create.NewAlignment(actived, oLocationTube.Reference, ReferencePL)
                    End If

                End If

                TransNewAlign.Commit()

                If Output <> String.Empty Then
                    Dim taskDialog As New TaskDialog("Alignement d'un tuyau sur un connecteur de raccord de canalisation , le premier parallèle au second...")

                    taskDialog.MainIcon = TaskDialogIcon.TaskDialogIconWarning
                    taskDialog.MainInstruction = Output
                    taskDialog.Show()
                End If

            Catch exception As System.Exception

                ' Undoes the move and any plane created before the exception.
                TransNewAlign.RollBack()
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, exception.Message)
                Return Result.Failed
            End Try

        End Using
        Return Result.Succeeded


    End Function


    ''' <summary>
    ''' Enables the command only when a project document is active. The null-conditional makes the
    ''' result False when no document is open at all.
    ''' </summary>
    Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        Dim document As Document = applicationData.ActiveUIDocument?.Document
        Return document IsNot Nothing AndAlso Not document.IsFamilyDocument
    End Function
#End Region ' IExternalCommand Members
#Region "Implementation"

    ''' <summary>
    ''' Check if the direction of a Pipe element is parallel to the direction of a connecteur
    ''' </summary>
    ''' <param name="ePipe">A Pipe element</param>
    ''' <param name="Conn">A connector to a fitting instance</param>
    Private Shared Function PipeIsParallelToFitting(ePipe As Plumbing.Pipe, Conn As Connector) As Boolean
        ' Takes the pipe's direction as the vector from its end point 1 to its end point 0, and
        ' compares it with the connector's Z axis.
        Dim curve1 As Curve = ePipe.GetCurve()
        Dim p1 As XYZ = curve1.GetEndPoint(0)
        Dim p2 As XYZ = curve1.GetEndPoint(1)

        Dim dePipe As XYZ = p1 - p2
        Dim DConn As XYZ = Conn.CoordinateSystem.BasisZ
        Return CsGeometrieUtils.IsParallel(dePipe, DConn)

    End Function

    ''' <summary>
    ''' Creates a reference plane in the active view that contains the connector axis (origin to
    ''' origin plus BasisZ), with BasisX as its cut vector. Returns that plane's reference, or
    ''' Nothing when creation throws.
    ''' </summary>
    Private Shared Function GetReference(doc As Document, Con As Connector) As Reference
        Dim tr As Transform = Con.CoordinateSystem
        Dim p As XYZ = Con.Origin
        Dim q As XYZ = Con.Origin + tr.BasisZ
        Dim v As XYZ = tr.BasisX
        Try
            Return doc.Create.NewReferencePlane(p, q, v, doc.ActiveView).GetReference()

        Catch exception1 As System.Exception
            ' Swallows the failure so the caller can skip the alignment and keep the move.
            Return Nothing
        End Try
    End Function
#End Region ' Implementation

End Class
#End Region ' CmdAlignPipeToFitting
