' Creates a reference plane through the location points of three elements picked through
' NodalSelectionFilter, and gives it a name no existing reference plane uses. Execute collects the
' picks and reads each element's LocationPoint unchanged. It then asks ListReferencePlane for
' every existing plane name and derives a free name. Creation and naming happen in one
' transaction. Escaping the pick returns Cancelled, and any count other than three returns Failed
' with a message.
Imports Autodesk.Revit
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common


<Transaction(TransactionMode.Manual)> Public Class CmdCreatePlaneFromNodal
    Implements IExternalCommand
    Implements IExternalCommandAvailability
    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim sMsg As String = String.Empty
        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim cApp As Application = uiApp.Application
        Dim cDoc As Document = uiDoc.Document
        Dim XyzSnap As XYZ = XYZ.Zero

        Dim SelecElementIds As ICollection(Of ElementId) = New List(Of ElementId)
        Dim PointXyzLst As IList(Of XYZ) = New List(Of XYZ)

        Try
            ' Picking goes through NodalSelectionFilter. Any exception, including the one raised
            ' when the user escapes, becomes Cancelled below.
            Dim ListRefLoad As IList(Of Reference) = uiDoc.Selection.PickObjects(ObjectType.Element, New NodalSelectionFilter(), "Sélectionnez 3 éléments Nodal")
            If Not ListRefLoad Is Nothing Then
                For Each Ref In ListRefLoad
                    SelecElementIds.Add(Ref.ElementId)
                Next
            Else
                Return Autodesk.Revit.UI.Result.Cancelled
            End If
        Catch ex As Exception
            Return Autodesk.Revit.UI.Result.Cancelled
        End Try

        If SelecElementIds.Count = 3 Then
            For Each ElementId_ As ElementId In SelecElementIds
                Dim elem As Element = cDoc.GetElement(ElementId_)
                ' Unlike the 3-point command, the raw location point is used, Z included. Each
                ' picked element must have a LocationPoint, since the TryCast result is
                ' dereferenced directly.
                Dim ptXyz As XYZ = TryCast(elem.Location, LocationPoint).Point
                PointXyzLst.Add(ptXyz)
            Next
        Else
            sMsg = "La sélection a échouer !." & vbCrLf & "Sélectionnez seulement 3 éléments"
            message = "Create Named Reference Plane from Nodal Elements..." & vbCrLf & sMsg
            Return Autodesk.Revit.UI.Result.Failed
        End If


        Dim bName As String = "NewReferencePlane"


        ' These are the names of every existing reference plane, used only to choose an unused
        ' name for the new one.
        Dim RefPlaneLst As List(Of String) = ListReferencePlane(cDoc)
        If RefPlaneLst.Count > 0 Then
            Dim Compt As Integer = 0
            If RefPlaneLst.Contains(bName) Then
                ' Compt stays 0, so each pass appends another "0". With NewReferencePlane and
                ' NewReferencePlane0 already present, the result is NewReferencePlane00.
                Do
                    bName = bName & Compt.ToString
                Loop While RefPlaneLst.Contains(bName)
            End If
        End If

        Using _Tr As New Transaction(cDoc, "Create Named Reference Plane")
            Try
                _Tr.Start()
                Dim refPlane As ReferencePlane = cDoc.Create.NewReferencePlane2(PointXyzLst.Item(0), PointXyzLst.Item(1), PointXyzLst.Item(2), cDoc.ActiveView)
                refPlane.Name = bName
                _Tr.Commit()
            Catch ex As Exception
                ' A creation or naming failure undoes the whole plane and the command fails.
                _Tr.RollBack()
                TaskDialog.Show(My.Resources.Resources.Com_MsgErrorTitle, ex.Message)
                Return Result.Failed
            End Try
        End Using

        Return Result.Succeeded

    End Function
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' The command is always available, with no condition on the current context.
        Return True
    End Function
    ''' <summary>
    ''' Gathers the Name of each ReferencePlane element in the document, in collector order.
    ''' Duplicates are kept, and an empty list comes back when there are no planes.
    ''' </summary>
    Private Function ListReferencePlane(ByVal doc As Document) As List(Of String)
        Dim ReferencePlaneNameLst As New List(Of String)
        Dim CollectionElementId As List(Of ElementId) = (New FilteredElementCollector(doc).OfClass(GetType(ReferencePlane))).ToElementIds.ToList
        Dim RefPlaneName As String
        For Each ElId As ElementId In CollectionElementId
            RefPlaneName = CType(doc.GetElement(ElId), ReferencePlane).Name
            ReferencePlaneNameLst.Add(RefPlaneName)
        Next
        Return ReferencePlaneNameLst
    End Function
End Class
