' Builds lines, points and transforms with the Revit geometry API and queries length, distance,
' intersection and projection. Every result stays in local variables, and no transaction or
' document change is made. Execute always returns Succeeded.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Plumbing

Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common

<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdTransform
    Implements IExternalCommand

    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim uiApp As UIApplication = CommandData.Application
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
        Dim create As Autodesk.Revit.Creation.Application = app.Create

        Dim point1 As XYZ = New XYZ(0, 0, 1)
        Dim point2 As XYZ = New XYZ(0, 0, 0)
        Dim basePlane As Plane = Plane.CreateByNormalAndOrigin(point1, point2)

        Dim Start0 As XYZ = New XYZ(2, 1, 0)
        Dim T As XYZ = New XYZ(2, 5, 0)
        Dim line0 As Line = Line.CreateBound(Start0, T)
        ' Start0 (2,1,0) and T (2,5,0) give a line of length 4 along Y.
        Dim LineLength As Double = line0.Length

        Dim StartPoint As XYZ = line0.GetEndPoint(0)
        Dim EndPoint As XYZ = line0.GetEndPoint(1)
        Dim disPoint As XYZ = New XYZ(5, 6, 0)
        ' The nearest point of line0 to (5,6,0) is its end (2,5,0), so the distance is the square
        ' root of 3² + 1², about 3.16.
        Dim distance As Double = line0.Distance(disPoint)

        Dim IsBound As Boolean = line0.IsBound

        Dim start1 As XYZ = New XYZ(1, 1, 0)
        T = New XYZ(5, 1, 0)
        Dim line1 As Line = Line.CreateBound(start1, T)

        Dim resultArray As IntersectionResultArray = Nothing
        ' line1 runs along Y = 1 from (1,1,0) to (5,1,0), so it meets line0 at line0's start point
        ' (2,1,0).
        line0.Intersect(line1, resultArray)

        Dim copyline As Curve = line0.Clone

        ' T now holds (5,1,0), whose projection onto line0 is (2,1,0) at distance 3; the returned
        ' result is not stored.
        line0.Project(T)

        Dim myLine As Line = Line.CreateBound(New XYZ(0, 0, 0), New XYZ(10, 10, 0))
        ' Transformez la courbe vers la droite de 1 unité.
        Dim trans As Transform = Transform.CreateTranslation(New XYZ(1, 0, 0))
        ' The translation adds 1 to X, giving (1,0,0) and (11,10,0); these are new points, and
        ' myLine itself is not moved.
        Dim geomEnd As XYZ = trans.OfPoint(myLine.GetEndPoint(0))
        Dim newGeomEnd As XYZ = trans.OfPoint(myLine.GetEndPoint(1))
        ' Étendez la courbe un tout petit peu
        myLine.MakeBound(-10, myLine.Length + 1.0)

        ' These endpoints are read after MakeBound has rebound myLine to the parameters -10
        ' through its length plus 1, so they differ from the (0,0,0) and (10,10,0) it was created
        ' with.
        Dim point As XYZ = myLine.GetEndPoint(0)
        Dim point2dd As XYZ = myLine.GetEndPoint(1)

        Return Result.Succeeded
    End Function
End Class
