' Lets the user pick two pipes and moves the second one sideways until its centerline lies on the
' first pipe's axis. Both picks must be pipes, and they must be different elements and parallel,
' otherwise the command stops before any change. The first pipe's centerline origin is projected
' onto the unbounded axis of the second, and the second pipe is moved by the gap. Outside 3D
' views, the two centerlines are then locked with an alignment in the same transaction.
Option Compare Text
#Region "Imports"
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.Attributes
Imports Gravity.API.Common
#End Region ' Imports

#Region "CmdAlignTwoPipe"
''' <summary>
''' Manual mode: Execute starts, commits or rolls back its own transaction.
''' </summary>
<TransactionAttribute(TransactionMode.Manual)>
Public Class CmdAlignTwoPipe
    Implements IExternalCommand, IExternalCommandAvailability

#Region "Members"

    Const _prompt As String = ""


#End Region ' Members

#Region "IExternalCommand Members"
    ''' <summary>
    ''' Returns Cancelled on aborted picks, wrong element kinds or non-parallel pipes. Returns
    ''' Failed when both picks are the same pipe or when the model edit throws.
    ''' </summary>
    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements Autodesk.Revit.UI.IExternalCommand.Execute

        Dim uiapp As UIApplication = commandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim doc As Document = uidoc.Document
        Dim mainWindowHandle As IntPtr = uiapp.MainWindowHandle

        Dim ePipemep1 As Element
        Dim ePipemep As Element

        Dim oTuyauLocation As Line
        Dim oTuyauLocation1 As Line

        Dim rPipemep1 As Reference
        Dim rPipemep As Reference
        Dim ePipe As Plumbing.Pipe

        Dim ePipe1 As Plumbing.Pipe
        Dim TypeId As ElementId
        Dim Sysid As ElementId
        Dim pipeSystemName As String
        Dim SystemName As String
        Dim NamedSystemId As ElementId
        Dim coordinates As String = String.Empty

        Dim isOffset As Boolean = True
        Dim elevation1 As Double
        Dim elevation2 As Double
        Dim heightOffset1 As Double
        Dim heightOffset2 As Double
        Dim bottomOffset1 As Double
        Dim bottomOffset2 As Double

        Dim Output As String = String.Empty

        Dim myLine As Line
        Dim myLine2 As Line

        ' First pick: the pipe that stays in place and gives the target axis.
        Try

            'PickObject(ObjectType objectType, ISelectionFilter selectionFilter, String statusPrompt)
            rPipemep = uidoc.Selection.PickObject(ObjectType.Element, New PipeSelectionFilter(), My.Resources.Cls_SelectFirstPipe)
            If rPipemep IsNot Nothing Then
                coordinates = rPipemep.GlobalPoint.PointToString()
                ePipemep = doc.GetElement(rPipemep.ElementId)

                ' Only pipe-curve elements pass, so the DirectCast below cannot fail on another
                ' category.
                If ePipemep.Category.Id.Value = BuiltInCategory.OST_PipeCurves Then
                    ePipe = DirectCast(ePipemep, Plumbing.Pipe)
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
            pipeSystemName = ePipe.MEPSystem.Name
            SystemName = PipeUtils.GetSystemPipe(uidoc, Sysid)
            SystemName = PipeUtils.GetSystemPipe(uidoc, TypeId)
            NamedSystemId = PipeUtils.GetNamedSystemPipe(uidoc, pipeSystemName)
        End If

        ' Second pick: the pipe that will be moved.
        Try
            rPipemep1 = uidoc.Selection.PickObject(ObjectType.Element, New PipeSelectionFilter(), My.Resources.Cls_SelectSecondPipe)
            If rPipemep1 IsNot Nothing Then
                coordinates = rPipemep1.GlobalPoint.PointToString()
                ePipemep1 = doc.GetElement(rPipemep1.ElementId)

                If ePipemep1.Category.Id.Value = BuiltInCategory.OST_PipeCurves Then
                    ePipe1 = DirectCast(ePipemep1, Plumbing.Pipe)
                Else
                    Return Result.Cancelled
                End If
                ' Identical ids mean the same pipe was picked twice. Returning Failed with message
                ' set makes Revit show that text to the user.
                If ePipe.Id.Value <> ePipe1.Id.Value Then
                Else
                    message = "Alignement de 2 Tuyaux, le premier parallèle au second..." & vbNewLine & My.Resources.Cls_FirstAndSecondPipeMustSame
                    Return Result.Failed
                End If

            Else
                Return Result.Cancelled
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        Dim level1 = DirectCast(doc.GetElement(PipeUtils.GetPipeLevelId(ePipe)), Level)
        Dim Level2 = DirectCast(doc.GetElement(PipeUtils.GetPipeLevelId(ePipe1)), Level)


        elevation1 = CsConvertUnitUtils.ConvertValueFromInternalUnits(level1.Elevation, UnitDisplayType.FromProject)
        elevation2 = CsConvertUnitUtils.ConvertValueFromInternalUnits(Level2.Elevation, UnitDisplayType.FromProject)

        heightOffset1 = ePipe.LevelOffset

        heightOffset2 = ePipe1.LevelOffset

        bottomOffset1 = CsConvertUnitUtils.ConvertValueFromInternalUnits(ePipe.LevelOffset, UnitDisplayType.FromProject)

        bottomOffset2 = CsConvertUnitUtils.ConvertValueFromInternalUnits(ePipe1.LevelOffset, UnitDisplayType.FromProject)

        Dim referenceLevel1 As Level = ePipe.ReferenceLevel
        Dim referenceLevel2 As Level = ePipe1.ReferenceLevel

        'Si les deux tuyaux ne sont pas paralleles on arrête
        If Not PipeUtils.PipeIsParallel(ePipe, ePipe1, False) Then
            ' Reached when the pipes are not parallel. A pure translation could never make
            ' non-parallel axes coincide, so the command warns and stops.
            Dim taskDialog As New TaskDialog(My.Resources.Cls_AlignTwoPipe)
            taskDialog.MainIcon = TaskDialogIcon.TaskDialogIconWarning
            taskDialog.MainInstruction = My.Resources.Cls_TwoPipeNotParallels

            taskDialog.Show()
            Return Result.Cancelled

        End If

        Dim actived As View  '"Vue active"

        Dim CurrentDoc As Document = uidoc.Document()
        Dim ActiveView As View = CurrentDoc.ActiveView
        actived = ActiveView

        ' The second centerline is only fetched once the first exists. Either one missing ends the
        ' command without changes.
        oTuyauLocation = PipeUtils.GetPipeCenterline(ePipe)
        If oTuyauLocation Is Nothing Then
            Return Result.Cancelled
        Else
            oTuyauLocation1 = PipeUtils.GetPipeCenterline(ePipe1)
        End If

        If oTuyauLocation1 Is Nothing Then
            Return Result.Cancelled
        End If

        ' Unbounding the second axis lets the projection fall beyond the pipe's actual ends.
        Dim SecondPipeAxis = oTuyauLocation1.Clone()
        SecondPipeAxis.MakeUnbound()
        Dim intersectResult = SecondPipeAxis.Project(oTuyauLocation.Origin)

        ' No projection ends the command with Succeeded and nothing moved.
        If intersectResult Is Nothing Then
            Return Result.Succeeded
        End If

        ' Example: first origin (0,3,0), second axis along X at y=0. point2 is (0,0,0), and the
        ' vector (0,3,0) lifts the second pipe onto the line y=3.
        Dim point2 As XYZ = intersectResult.XYZPoint
        Dim translationVector = oTuyauLocation.Origin - point2


        Using trans = New Transaction(doc)
            Try
                trans.Start(My.Resources.Cls_Trans_CmdAlignTwoPipe_Title)

                ' Only the second pipe moves. Because the pipes are parallel, shifting one point
                ' onto the first pipe's axis puts the whole axis there.
                ElementTransformUtils.MoveElement(doc, ePipe1.Id, translationVector)

                ' An alignment constraint needs a non-3D view, so in 3D the pipes are moved but
                ' not locked together.
                If actived.ViewType <> ViewType.ThreeD Then

                    doc.Create.NewAlignment(actived, oTuyauLocation.Reference, oTuyauLocation1.Reference)

                End If

                trans.Commit()

                If Output <> String.Empty Then
                    Dim taskDialog As New TaskDialog("Alignement de 2 Tuyaux, le premier parallèle au second...")

                    taskDialog.MainIcon = TaskDialogIcon.TaskDialogIconWarning
                    taskDialog.MainInstruction = Output
                    taskDialog.Show()
                End If

            Catch exception As System.Exception

                ' Rolls back both the move and the alignment together, so the model is left
                ' unchanged.
                trans.RollBack()
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, exception.Message)
                Return Result.Failed
            End Try
        End Using

        Return Result.Succeeded

    End Function

    ''' <summary>
    ''' Available only when an active project document exists. Family documents and a missing UI
    ''' document both disable it.
    ''' </summary>
    Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        Dim document As Document = applicationData.ActiveUIDocument?.Document
        Return document IsNot Nothing AndAlso Not document.IsFamilyDocument
    End Function


#End Region ' IExternalCommand Members

End Class
#End Region ' CmdAlignTwoPipe
