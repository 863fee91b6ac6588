' Splits a picked pipe into two pipes joined by a union fitting, then reattaches the new pipes to
' whatever the original pipe was connected to. Execute picks an element and records the pipe's
' system type, pipe type, level and up to two connectors it was attached to. In one transaction it
' builds the two pipes at the model origin, joins their facing ends with a union and groups all
' three. It then deletes the original, moves the group onto the original start point and ungroups
' it. Finally it matches the recorded neighbours to the new pipes' outer connectors by position.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.DB.Electrical
Imports Autodesk.Revit.DB.Mechanical
Imports Gravity.API.Common


''' <summary>
''' Manual transaction and regeneration mean the command opens its own Transaction below and Revit
''' regenerates only when asked.
''' </summary>
<TransactionAttribute(TransactionMode.Manual)> _
<RegenerationAttribute(RegenerationOption.Manual)> _
<JournalingAttribute(JournalingMode.UsingCommandData)> _
Public Class CmdPlaceUnionFitting
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Public Function Execute(ByVal commandData As Autodesk.Revit.UI.ExternalCommandData, ByRef message As String, ByVal elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements IExternalCommand.Execute
        Dim uiapp As UIApplication = commandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim App As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim doc As Document = uidoc.Document
        Dim selection = uidoc.Selection

        Dim Ref1 As Reference
        Try
            ' Pressing Escape raises OperationCanceledException, which ends the command as
            ' Cancelled before anything is changed.
            Ref1 = uidoc.Selection.PickObject(ObjectType.Element, "Sélectionnez un tuyau")
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Autodesk.Revit.UI.Result.Cancelled
        End Try

        'get pipe
        Dim selectedPipe As Autodesk.Revit.DB.Plumbing.Pipe = TryCast(doc.GetElement(Ref1.ElementId), Autodesk.Revit.DB.Plumbing.Pipe)
        ' Any other element ends the command as Failed, and Revit shows the message to the user.
        If selectedPipe Is Nothing Then
            message = "L'élément sélectionné n'est pas un tuyau"
            Return Autodesk.Revit.UI.Result.Failed
        End If
        Dim pipeCurve As Curve = TryCast(selectedPipe.Location, LocationCurve).Curve

        Dim Origin As XYZ = New XYZ(0.0, 0.0, 0.0)
        ' The geometry is built relative to (0,0,0): End2 is the pipe's direction and length moved
        ' to start at the origin, and the group is moved into place later by NewOrigin.
        Dim End2 As XYZ = Origin + (pipeCurve.GetEndPoint(1) - pipeCurve.GetEndPoint(0))
        Dim Intersection As XYZ = Origin + End2 / 2.0
        ' Scaling about the origin pushes the second pipe's start slightly past the midpoint,
        ' leaving a small gap for the union. For example, a 10 ft pipe along X gives End2
        ' (10,0,0), Intersection (5,0,0) and Intersection2 (5.005,0,0).
        Dim Intersection2 As XYZ = Intersection.Multiply(1.001)

        ' Subtracting the zero origin leaves the original start point, which is the translation
        ' later applied to the group.
        Dim NewOrigin As XYZ = pipeCurve.GetEndPoint(0) - Origin

        ' get pipe system type
        Dim pipeSystemTypeId As New ElementId(selectedPipe.MEPSystem.GetTypeId.IntegerValue)
        Dim pipeTypeId As New ElementId(selectedPipe.PipeType.Id.IntegerValue)
        Dim pipeLevelId As New ElementId(selectedPipe.ReferenceLevel.Id.IntegerValue)

        'Search free Connector
        Dim IsConnected1 As Autodesk.Revit.DB.Connector = Nothing
        Dim IsConnected2 As Autodesk.Revit.DB.Connector = Nothing
        ' The first connected end fills IsConnected1 and any later one fills IsConnected2. A
        ' free-standing pipe leaves both as Nothing, so the reconnection loops below do nothing.
        Dim cmIterator As ConnectorSetIterator = selectedPipe.ConnectorManager.Connectors.ForwardIterator

        While cmIterator.MoveNext
            Dim Cnct As Connector = TryCast(cmIterator.Current, Connector)

            If Cnct.IsConnected Then
                If IsConnected1 Is Nothing Then
                    IsConnected1 = CsConnectorUtils.GetIsConnectedAt(Cnct)
                Else
                    IsConnected2 = CsConnectorUtils.GetIsConnectedAt(Cnct)
                End If
            End If
        End While

        ' Every change below happens in this one transaction. Any exception rolls back all of it,
        ' including the deletion, and appends the exception text to message.
        Using TR As New Transaction(commandData.Application.ActiveUIDocument.Document, "Place Union")
            Try
                TR.Start("Place Union")
                Dim firstPipe As Pipe = Pipe.Create(doc, pipeSystemTypeId, pipeTypeId, pipeLevelId, Origin, Intersection)
                Dim secondPipe As Pipe = Pipe.Create(doc, pipeSystemTypeId, pipeTypeId, pipeLevelId, Intersection2, End2)
                ' Copies the parameter's display string from the original onto both new pipes so
                ' that they match it.
                firstPipe.get_Parameter(CType(-1140225, BuiltInParameter)).SetValueString(selectedPipe.get_Parameter(CType(-1140225, BuiltInParameter)).AsValueString())
                secondPipe.get_Parameter(CType(-1140225, BuiltInParameter)).SetValueString(selectedPipe.get_Parameter(CType(-1140225, BuiltInParameter)).AsValueString())

                Dim Connector1 As Connector = Nothing
                Dim Connector2 As Connector = Nothing

                ' Finds the inner ends by position: the first pipe's connector at Intersection and
                ' the second pipe's connector at Intersection2. These two connectors face each
                ' other across the gap.
                For Each Cnct As Connector In firstPipe.ConnectorManager.Connectors
                    If Cnct.Origin.IsAlmostEqualTo(Intersection) Then
                        Connector1 = Cnct
                        Exit For
                    End If
                Next
                For Each Cnct As Connector In secondPipe.ConnectorManager.Connectors
                    If Cnct.Origin.IsAlmostEqualTo(Intersection2) Then
                        Connector2 = Cnct
                        Exit For
                    End If
                Next

                ' The union is created between the two facing connectors.
                Dim union As FamilyInstance = doc.Create.NewUnionFitting(Connector1, Connector2)

                Dim groupmember As ICollection(Of ElementId) = New List(Of ElementId)

                groupmember.Add(firstPipe.Id)
                groupmember.Add(union.Id)
                groupmember.Add(secondPipe.Id)
                ' Grouping lets a single MoveElement call carry both pipes and the union together.
                Dim gr As Group = doc.Create.NewGroup(groupmember)

                doc.Delete(selectedPipe.Id)

                ' After this move the first pipe's start lies on the original start and the second
                ' pipe's end lies on the original end, because End2 spans the full pipe vector.
                Autodesk.Revit.DB.ElementTransformUtils.MoveElement(doc, gr.Id, NewOrigin)
                ' Ungrouping leaves the pipes and union as independent elements again.
                gr.UngroupMembers()

                ' Only the outer ends now coincide with the recorded neighbours' connector
                ' origins; the inner ends near the midpoint match neither. Each new pipe is
                ' therefore connected only at the end that replaced an old one.
                For Each Cnct As Connector In firstPipe.ConnectorManager.Connectors
                    If (Not (IsConnected1 Is Nothing)) Then
                        If (Cnct.Origin.IsAlmostEqualTo(IsConnected1.Origin)) Then
                            Cnct.ConnectTo(IsConnected1)
                        End If
                    End If
                    If (Not (IsConnected2 Is Nothing)) Then
                        If (Cnct.Origin.IsAlmostEqualTo(IsConnected2.Origin)) Then
                            Cnct.ConnectTo(IsConnected2)
                        End If
                    End If
                Next
                For Each Cnct As Connector In secondPipe.ConnectorManager.Connectors
                    If (Not (IsConnected1 Is Nothing)) Then
                        If (Cnct.Origin.IsAlmostEqualTo(IsConnected1.Origin)) Then
                            Cnct.ConnectTo(IsConnected1)
                        End If
                    End If
                    If (Not (IsConnected2 Is Nothing)) Then
                        If (Cnct.Origin.IsAlmostEqualTo(IsConnected2.Origin)) Then
                            Cnct.ConnectTo(IsConnected2)
                        End If
                    End If
                Next
                TR.Commit()
            Catch ex As Exception
                TR.RollBack()
                message &= ex.ToString
                Return Autodesk.Revit.UI.Result.Failed
            End Try
        End Using

        Return Autodesk.Revit.UI.Result.Succeeded
    End Function

    ''' <summary>
    ''' Disabled when no document is open or when the active document is a family document.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If
    End Function

End Class
