' Aligns a picked fitting with a picked pipe. The user picks the pipe, then a fitting near one of
' its connectors, and the command checks that the connector's Z axis is parallel to the pipe. It
' then projects the pipe centerline's Origin onto the unbounded connector axis and moves the
' fitting by the gap, so the connector axis passes through that point. In views other than 3D,
' GetReference adds a reference plane along the connector and the command creates an alignment
' between it and the centerline, in the same transaction as the move.
Option Compare Text
Imports Autodesk.Revit
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB.Plumbing
Imports Gravity.API.Common
Imports Gravity.API.Common.UnitsExtensionMethods


''' <summary>
''' Manual transaction mode makes Execute open and commit its own transaction, and manual
''' regeneration leaves regeneration to the API calls it makes.
''' </summary>
<Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual),
 Journaling(JournalingMode.UsingCommandData)>
Public Class CmdAlignFittingToPipe
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    ''' <summary>
    ''' Esc or an unusable pick returns Cancelled and changes nothing. Result.Failed comes only from
    ''' an exception inside the transaction, after which the move and the alignment are rolled back.
    ''' </summary>
    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String,
                            ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
        Dim doc As Document = uiDoc.Document
        Dim mainHandle As IntPtr = uiApp.MainWindowHandle
        Dim curView As View
        Dim Ref As Reference = Nothing
        Dim Elt As Element = Nothing
        Dim Pipe As Pipe = Nothing
        Dim Fit As FamilyInstance = Nothing
        Dim Conn As Connector = Nothing
        ' After SelNearConnector succeeds, the helper exposes the picked element, its
        ' FamilyInstance and a diameter. Execute reads these only through the With block below.
        Dim smSelCon As New SelectNearConnector(uiDoc)
        Dim IsParallelToConn As Boolean
        'Variables pour la gestion de changement de systeme
        Dim InitPipeTypeId As ElementId
        Dim InitSystemId As ElementId
        Dim Initial As Object
        'Variables pour la gestion du changement de systeme
        Dim sMsg As String = String.Empty
        Dim PipeLineCenter As Line

        Try
            ' PickObject throws OperationCanceledException when the user presses Esc, and the
            ' Catch turns that into Cancelled.
            Ref = uiDoc.Selection.PickObject(ObjectType.Element, New PipeSelectionFilter, My.Resources.Cls_SelectThePipe)
            If Not Ref Is Nothing Then
                CsGeometrieUtils.PointToString(Ref.GlobalPoint)
                Elt = doc.GetElement(Ref.ElementId)
                ' The category check is a second guard, because DirectCast would throw for
                ' anything that is not a Pipe.
                If Elt.Category.Id.Value = BuiltInCategory.OST_PipeCurves Then
                    Pipe = DirectCast(Elt, Pipe)
                Else
                    Return Result.Cancelled
                End If
            Else
                Return Result.Cancelled
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try
        'On obtient le type du system de la tuyauterie
        If Not Pipe.MEPSystem Is Nothing Then
            InitPipeTypeId = Pipe.MEPSystem.GetTypeId
            InitSystemId = Pipe.MEPSystem.Id
            Initial = PipeUtils.GetSystemPipe(uiDoc, InitSystemId)
            Initial = PipeUtils.GetSystemPipe(uiDoc, InitPipeTypeId)
            Initial = PipeUtils.GetNamedSystemPipe(uiDoc, Pipe.MEPSystem.Name)
        End If

        'RACCORD
        Try
            Ref = uiDoc.Selection.PickObject(ObjectType.Element, New FittingAndFixturesSelectionFilter, My.Resources.Cls_SelectFittingNearConnector)
            If Not Ref Is Nothing Then
                With smSelCon
                    ' SelNearConnector returns the connector chosen from the picked reference, or
                    ' Nothing, which cancels the command.
                    Conn = .SelNearConnector(Ref)
                    If Not Conn Is Nothing Then
                        Elt = .Element
                        Fit = .FamilyInstance
                        Dim Local As Location = Fit.Location
                        Dim Diam As Double = .Diameter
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

        ' Pipe cannot be Nothing at this point, because every earlier path without a pipe has
        ' already returned, so this only rejects picking the same element twice.
        If Not Pipe Is Nothing AndAlso Fit.Id.Equals(Pipe.Id) Then
            message = My.Resources.Cls_ElementMustDifferent
            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, message)
            Return Result.Cancelled
        End If
        'Must be parallel
        IsParallelToConn = PipeIsParallelToFitting(Pipe, Conn)
        If Not IsParallelToConn Then
            message = My.Resources.Cls_ElementMustPerpendicular
            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, message)
            Return Result.Cancelled
        End If

        Dim BasePoint As XYZ
        curView = doc.ActiveView
        ' Without a centerline there is nothing to align to, so the command cancels.
        PipeLineCenter = PipeUtils.GetPipeCenterline(Pipe)
        If PipeLineCenter Is Nothing Then
            Return Result.Cancelled
        End If
        'Create the line of direction of the selected connector of the fitting
        Dim ConnAxis As Line = Line.CreateBound(Conn.Origin, Conn.Origin + Conn.CoordinateSystem.BasisZ)
        If ConnAxis Is Nothing Then
            Return Result.Cancelled
        End If
        Dim ConnAxisUnbound As Curve = ConnAxis.Clone
        'Need unbounded line to make the projection
        ConnAxisUnbound.MakeUnbound()
        Dim PipeIntersectionResult As IntersectionResult = ConnAxisUnbound.Project(PipeLineCenter.Origin)
        If Not PipeIntersectionResult Is Nothing Then
            'determine the Basepoint
            BasePoint = PipeIntersectionResult.XYZPoint
            'calculates the vector between the 2 points
            Dim vec1 As XYZ = PipeLineCenter.Origin - BasePoint
            'Deplacement of the Fitting
            Using Trans As New Transaction(doc)
                Try
                    Trans.Start(My.Resources.Cls_Trans_CmdAlignFittingToPipe_Title)
                    ' The move comes before the alignment so that the two references already
                    ' coincide when the alignment is created.
                    ElementTransformUtils.MoveElement(doc, Fit.Id, vec1)
                    ' No alignment is made in 3D views. Elsewhere both references must be parallel
                    ' and visible in the active view.
                    If curView.ViewType <> ViewType.ThreeD Then
                        ' GetReference creates a reference plane, so it must run inside this open
                        ' transaction.
                        Dim R As Reference = GetReference(doc, Conn)
                        ' Create an new alignment with the 2 Reference. They must be parallel and visibile in the active Revit view
                        If Not R Is Nothing Then
                            doc.Create.NewAlignment(curView, PipeLineCenter.Reference, R)
                        End If
                    End If
                    Trans.Commit()
                    If sMsg <> String.Empty Then
                        Dim ResultDialog As New TaskDialog(My.Resources.Cls_Prompt_CmdAlignFittingToPipe)
                        ResultDialog.MainIcon = TaskDialogIcon.TaskDialogIconWarning
                        ResultDialog.MainInstruction = sMsg
                        ResultDialog.Show()
                    End If

                Catch ex As Exception
                    Trans.RollBack()
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                    Return Result.Failed
                End Try
            End Using
        End If
        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' The command is enabled only when a document is open and it is a project, not a family
    ''' document.
    ''' </summary>
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication,
                                       ByVal selectedCategories As Autodesk.Revit.DB.CategorySet) As Boolean _
        Implements IExternalCommandAvailability.IsCommandAvailable

        If Not applicationData.ActiveUIDocument Is Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The pipe's direction is taken between its curve's end points and compared with the
    ''' connector's Z axis through CsGeometrieUtils.IsParallel.
    ''' </summary>
    Private Shared Function PipeIsParallelToFitting(ByVal ePipe As Pipe, ByVal Conn As Connector) As Boolean
        Dim cv As Curve = ePipe.GetCurve
        Dim LA As XYZ = cv.GetEndPoint(0)
        Dim LB As XYZ = cv.GetEndPoint(1)
        Dim VA As XYZ = LA - LB
        Dim VC As XYZ = Conn.CoordinateSystem.BasisZ
        Return CsGeometrieUtils.IsParallel(VA, VC)
    End Function

    ''' <summary>
    ''' Creates a reference plane in the active view through the connector origin, one foot along
    ''' its Z axis, with BasisX as the cut vector. Returns the plane's reference, or Nothing if
    ''' creation throws.
    ''' </summary>
    Private Shared Function GetReference(ByVal doc As Document, ByVal Con As Connector) As Reference
        Dim curRef As Reference = Nothing
        Dim RefAlign As ReferencePlane
        Dim curPt As XYZ
        Dim curTransform As Transform
        Dim ptEndA As XYZ
        Dim ptEndB As XYZ

        curTransform = Con.CoordinateSystem
        curPt = Con.Origin
        ptEndA = Con.Origin + curTransform.BasisZ
        ptEndB = curTransform.BasisX
        Try
            RefAlign = doc.Create.NewReferencePlane(curPt, ptEndA, ptEndB, doc.ActiveView)
            curRef = RefAlign.GetReference
        Catch ex As Exception
            curRef = Nothing
        End Try
        Return curRef
    End Function
End Class
