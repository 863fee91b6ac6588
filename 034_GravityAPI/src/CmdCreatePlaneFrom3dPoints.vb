' Asks the user to pick exactly three elements and turns each one's location into a 3D point. Each
' point keeps the location's X and Y, and its height is the element's level elevation plus an
' offset parameter. A reference plane named NewReferencePlane is then created through those points
' in the active view. Execute runs picking, point building and creation in that order. A pick
' failure returns Cancelled, a wrong count or an element with no point location returns Failed
' with a message, and creation runs in its own transaction.
Imports Autodesk.Revit
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common


<Transaction(TransactionMode.Manual)> Public Class CmdCreatePlaneFrom3dPoints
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

        ' PickObjects throws when the user escapes, and the Catch below turns that, like any other
        ' exception here, into Cancelled.
        Try
            ' No selection filter here: any element can be picked. One without a point location
            ' ends the command as Failed; each other one is read as having an offset and a level.
            Dim ListRefLoad As IList(Of Reference) = uiDoc.Selection.PickObjects(ObjectType.Element, "Sélectionnez 3 éléments")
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

        ' Exactly three ids are required, so two or four picks fail before any element is read.
        ' The plane is built from the points in pick order.
        If SelecElementIds.Count = 3 Then
            For Each ElementId_ As ElementId In SelecElementIds
                Dim elem As Element = cDoc.GetElement(ElementId_)
                Dim locPt As LocationPoint = TryCast(elem.Location, LocationPoint)
                If locPt Is Nothing Then
                    message = "Create Named Reference Plane..." & vbCrLf & "Sélectionnez seulement des éléments ponctuels"
                    Return Autodesk.Revit.UI.Result.Failed
                End If
                Dim ptXyz As XYZ = locPt.Point
                ' 1. Récupérer le paramètre d'élévation
                Dim para1 As Autodesk.Revit.DB.Parameter = elem.Parameter(CType(-1001358, BuiltInParameter))
                ' 2. Récupérer sa valeur (en unités internes - feet)
                Dim elevationOffset As Double = para1.AsDouble()
                ' 3. Récupérer l'ID du niveau auquel l'élément est associé
                Dim levelId As ElementId = elem.Parameter(CType(-1001351, BuiltInParameter)).AsElementId()
                ' The level id comes from a second built-in parameter. The direct cast to Level
                ' throws if the element found there is anything else.
                Dim level As Level = CType(cDoc.GetElement(levelId), Level)
                ' 4. Calculer l'élévation réelle de l'élément
                Dim realElevation As Double = elevationOffset + level.Elevation
                ' X and Y come from the location, but Z is replaced by offset plus level
                ' elevation, both in internal units. For example, an offset of 2.5 on a level at
                ' 10.0 gives Z = 12.5, whatever the location's own Z was.
                Dim NewXyzPoint As New XYZ(ptXyz.X, ptXyz.Y, realElevation)
                PointXyzLst.Add(NewXyzPoint)
            Next
        Else
            sMsg = "La sélection a échouer !." & vbCrLf & "Sélectionnez seulement 3 éléments"
            message = "Create Named Reference Plane..." & vbCrLf & sMsg
            Return Autodesk.Revit.UI.Result.Failed
        End If

        ' Creation and naming share one transaction, so a failure in either rolls back both and no
        ' unnamed plane is left behind.
        Using _Tr As New Transaction(cDoc, "Create Named Reference Plane")
            Try
                _Tr.Start()
                Dim refPlane As ReferencePlane = cDoc.Create.NewReferencePlane2(PointXyzLst.Item(0), PointXyzLst.Item(1), PointXyzLst.Item(2), cDoc.ActiveView)
                ' The name is fixed here, and unlike the nodal command no check against existing
                ' plane names is made. Any exception from assigning it goes to the Catch.
                refPlane.Name = "NewReferencePlane"
                _Tr.Commit()
            Catch ex As Exception
                _Tr.RollBack()
                ' The error title comes from the project's resources. Failed is returned after the
                ' dialog, with message left unset.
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

End Class
