' Static helpers for Revit pipes that mirror the duct helpers. They resolve a pipe's level, take
' its centerline from its geometry, map cold water and sanitary system types between id and name,
' and test directions for parallel or perpendicular. Each method works only from its arguments and
' the element's document. Option Compare Text makes the name match in GetNamedSystemPipe
' case-insensitive, so "sanitary" finds a type named "Sanitary".
Option Compare Text

Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.DB.Electrical

Imports Autodesk.Revit.Exceptions
Imports Gravity.API.Common

Public Class PipeUtils

    ''' <summary>
    ''' Absolute tolerance that IsPerpend uses for both vector lengths and for the dot product.
    ''' </summary>
    Const _eps As Double = 0.0001

    Public Shared Function GetPipeLevelId(ByVal ePipe As Pipe) As ElementId
        Dim _DefaultStartLevel As ElementId = ePipe.LevelId
        Dim ParamLevelId As ElementId = ePipe.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId

        ' When LevelId has value -1, the level held by the start-level parameter is returned
        ' instead.
        If ePipe.LevelId.Value = -1 Then
            _DefaultStartLevel = ParamLevelId
        End If

        Return _DefaultStartLevel

    End Function

    Public Shared Function GetPipeCenterline(ByVal ePipe As Pipe) As Line

        Dim opt = New Options()
        ' References are computed so the returned line carries a Reference. Non-visible objects
        ' are included so the centerline appears in the geometry.
        opt.ComputeReferences = True
        opt.IncludeNonVisibleObjects = True
        ' With an active view, the geometry follows that view. Otherwise fine detail level is
        ' requested.
        If ePipe.Document.ActiveView IsNot Nothing Then
            opt.View = ePipe.Document.ActiveView
        Else
            opt.DetailLevel = ViewDetailLevel.Fine
        End If

        Dim geo As GeometryElement = ePipe.Geometry(opt)
        ' The first Line found counts as the centerline. Nothing is returned if there is none.
        For Each obj As GeometryObject In geo
            Dim centerline As Line = TryCast(obj, Line)
            If centerline IsNot Nothing Then
                Return centerline
            End If
        Next

        Return Nothing
    End Function

    Public Shared Function GetSystemPipe(ByVal uidoc As UIDocument, ByVal Id As ElementId) As String
        Dim _SystemName As String = String.Empty
        Dim _doc As Document = uidoc.Document

        Dim _elements As IList(Of Element) = New FilteredElementCollector(_doc).OfClass(GetType(PipingSystemType)).ToElements

        For Each sysType As PipingSystemType In _elements

            ' Only domestic cold water and sanitary types are checked, so the id of any other
            ' piping type gives an empty string.
            If sysType.SystemClassification = MEPSystemClassification.DomesticColdWater OrElse sysType.SystemClassification = MEPSystemClassification.Sanitary Then

                If Id = sysType.Id Then
                    _SystemName = sysType.Name
                    Exit For
                End If

            End If

        Next

        Return _SystemName

    End Function

    Public Shared Function GetNamedSystemPipe(ByVal uidoc As UIDocument, ByVal SystemName As String) As ElementId
        Dim _SystemId As ElementId = ElementId.InvalidElementId
        Dim _doc As Document = uidoc.Document

        Dim _elements As IList(Of Element) = New FilteredElementCollector(_doc).OfClass(GetType(PipingSystemType)).ToElements

        For Each sysType As PipingSystemType In _elements

            ' Names are matched only among cold water and sanitary types. When nothing matches,
            ' InvalidElementId is returned.
            If sysType.SystemClassification = MEPSystemClassification.DomesticColdWater OrElse sysType.SystemClassification = MEPSystemClassification.Sanitary Then

                If SystemName = sysType.Name Then
                    _SystemId = sysType.Id
                    Exit For
                End If

            End If

        Next

        Return _SystemId

    End Function

    ''' <summary>
    ''' Swapping the ends of both curves negates both vectors and leaves the cross product
    ''' unchanged, so InversePipe does not change the result. Pipes (0,0,0)-(0,0,6) and
    ''' (2,0,9)-(2,0,1) give v1 (0,0,-6) and v2 (0,0,8). Their cross product is zero, so the result
    ''' is True even though they point opposite ways.
    ''' </summary>
    Public Shared Function PipeIsParallel(ByVal Pipe1 As Pipe, ByVal Pipe2 As Pipe, ByVal InversePipe As Boolean) As Boolean

        Dim linePipe1 As Curve = Pipe1.GetCurve

        Dim p1, p2 As XYZ

        If InversePipe Then
            p1 = linePipe1.GetEndPoint(1)
            p2 = linePipe1.GetEndPoint(0)
        Else
            p1 = linePipe1.GetEndPoint(0)
            p2 = linePipe1.GetEndPoint(1)
        End If

        Dim linePipe2 As Curve = Pipe2.GetCurve

        Dim p3, p4 As XYZ
        If InversePipe Then
            p3 = linePipe2.GetEndPoint(1)
            p4 = linePipe2.GetEndPoint(0)
        Else
            p3 = linePipe2.GetEndPoint(0)
            p4 = linePipe2.GetEndPoint(1)
        End If

        Dim v1 As XYZ = p1 - p2
        Dim v2 As XYZ = p3 - p4

        Dim pa As XYZ = If(p1.DistanceTo(p3) > p2.DistanceTo(p3), p1, p2)
        ' pb is the end of the second pipe farther from pa, where pa is the first pipe's end
        ' farther from p3.
        Dim pb As XYZ = If(p3.DistanceTo(pa) > p4.DistanceTo(pa), p3, p4)

        Dim _IsParallel As Boolean = v1.CrossProduct(v2).IsZeroLength '!! Paralleles

        Dim IsPerpendicular = IsPerpend(v1, v2)

        Dim IsSameLine As Boolean = (pb - pa).CrossProduct(v1).IsZeroLength '!! Meme droite

        Return _IsParallel

    End Function

    ''' <summary>
    ''' The dot product is not normalized, so v (100,0,0) and w (0.00001,100,0) give 0.001 and
    ''' return False.
    ''' </summary>
    Private Shared Function IsPerpend(v As XYZ, w As XYZ) As Boolean
        Dim l_v As Double = v.GetLength()
        Dim l_w As Double = w.GetLength()
        Dim dot As Double = Math.Abs(v.DotProduct(w))
        Return _eps < l_v AndAlso _eps < l_w AndAlso _eps > dot
    End Function

End Class
