Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI

''' <summary>
''' A document as the 034 commands meet it in Revit: pipes and fittings with their connectors,
''' what the user picks (Selection.Picks), and the command data Revit passes to Execute.
''' </summary>
Friend Class RevitScene
    Public ReadOnly Doc As New Document()
    Public ReadOnly UiDoc As UIDocument
    Public ReadOnly Data As ExternalCommandData
    Public ReadOnly Level As Level
    Public ReadOnly PipeType As PipeType

    Public Sub New()
        UiDoc = New UIDocument(Doc)
        Data = New ExternalCommandData(New UIApplication(Doc.Application) With {.ActiveUIDocument = UiDoc})
        Level = Doc.AddElement(New Level With {.Name = "Niveau 0"})
        PipeType = Doc.AddElement(New PipeType With {.Name = "PEHD"})
    End Sub

    ''' <summary>A pipe from p0 to p1 (feet) of the given diameter, an end connector at each end.</summary>
    Public Function AddPipe(p0 As XYZ, p1 As XYZ, Optional diameter As Double = 0.36) As Pipe
        Dim p As Pipe = Doc.AddElement(New Pipe With {.Category = Category.GetCategory(Doc, BuiltInCategory.OST_PipeCurves), .TypeId = PipeType.Id,
                                                      .LevelId = Level.Id, .ReferenceLevel = Level, .Location = New LocationCurve With {.Curve = Line.CreateBound(p0, p1)}})
        p.Diameter = diameter
        p.MEPSystem = Doc.AddElement(New MEPSystem With {.Name = "EU 1"})
        p.AddParameter(New Autodesk.Revit.DB.Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM, diameter))
        Dim d As XYZ = (p1 - p0).Normalize()
        p.ConnectorManager.Add(New Connector(p, p0, d.Negate()) With {.Radius = diameter / 2})
        p.ConnectorManager.Add(New Connector(p, p1, d) With {.Radius = diameter / 2})
        Return p
    End Function

    ''' <summary>A pipe fitting at the point with one end connector per (origin, outward direction).</summary>
    Public Function AddFitting(at As XYZ, ParamArray ends As XYZ()) As FamilyInstance
        Dim fi As FamilyInstance = Doc.AddElement(New FamilyInstance With {.Category = Category.GetCategory(Doc, BuiltInCategory.OST_PipeFitting),
                                                                         .LevelId = Level.Id, .Location = New LocationPoint With {.Point = at}})
        fi.MEPModel = New MEPModel(fi)
        For i As Integer = 0 To ends.Length - 1 Step 2
            fi.MEPModel.ConnectorManager.Add(New Connector(fi, ends(i), ends(i + 1)) With {.Radius = 0.18})
        Next
        Return fi
    End Function

    ''' <summary>The user will click the element at the point (in the order of the calls).</summary>
    Public Sub Pick(e As Element, at As XYZ)
        UiDoc.Selection.Picks.Enqueue(New Reference(e) With {.GlobalPoint = at})
    End Sub

    ''' <summary>Runs the command as Revit does on a click.</summary>
    Public Function Run(cmd As IExternalCommand) As Result
        Dim message As String = String.Empty
        Return cmd.Execute(Data, message, New ElementSet())
    End Function

    ''' <summary>Every fitting connector is joined, and every join is made at connectors that coincide.</summary>
    Public Sub AssertJoined()
        For Each e In Doc.Elements.Where(Function(x) TypeOf x Is MEPCurve OrElse (TypeOf x Is FamilyInstance AndAlso CType(x, FamilyInstance).MEPModel IsNot Nothing))
            For Each c In Ends(e)
                If TypeOf e Is FamilyInstance Then Assert.True(c.IsConnected, "free fitting connector at " & c.Origin.ToString())
                For Each other As Connector In c.AllRefs
                    Assert.True(other.Origin.IsAlmostEqualTo(c.Origin), "joined at " & c.Origin.ToString() & " and " & other.Origin.ToString())
                Next
            Next
        Next
    End Sub

    ''' <summary>The picked pipe's far end stays where it was, its connector there free.</summary>
    Public Shared Sub AssertFreeEndAt(p As Pipe, at As XYZ)
        Dim curve = CType(p.Location, LocationCurve).Curve
        Assert.True(curve.GetEndPoint(0).IsAlmostEqualTo(at) OrElse curve.GetEndPoint(1).IsAlmostEqualTo(at))
        Assert.Contains(Ends(p), Function(c) c.Origin.IsAlmostEqualTo(at) AndAlso Not c.IsConnected)
    End Sub

    Public Shared Function Ends(e As Element) As List(Of Connector)
        Dim cm As ConnectorManager = If(TypeOf e Is MEPCurve, CType(e, MEPCurve).ConnectorManager, CType(e, FamilyInstance).MEPModel.ConnectorManager)
        Return cm.Connectors.Cast(Of Connector).ToList()
    End Function
End Class
