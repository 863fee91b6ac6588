' Shared helpers for finding, testing and creating Revit views in a Document, each built on a
' FilteredElementCollector query. GetFirstView3D, Get3dView and View3DNoTemplateExist run the same
' non-template 3D view query and differ only in what happens when nothing matches: Nothing, an
' exception, or False. CreateView3D depends on FindViewTypes to supply a three-dimensional
' ViewFamilyType. Option Compare Text makes "=" string comparisons in this file case-insensitive.
Option Compare Text
Imports Autodesk.Revit.DB

Public Class CsViewUtils

    Public Shared Sub GetViews(doc As Document)
        Dim views As New List(Of Element)

        ' Despite its name, this filter matches ReferencePlane elements, so the OR filter below
        ' collects reference planes as well as views.
        Dim levelFilter As ElementFilter = New ElementClassFilter(GetType(ReferencePlane))
        Dim viewFilter As ElementFilter = New ElementClassFilter(GetType(View))
        'create a logical filter combining the previous 2 
        'using LogicalOrFilter (could similarly use LogicalAndFilter to require two filters)
        Dim compoundFilter As ElementFilter = New LogicalOrFilter(levelFilter, viewFilter)
        Dim collector As FilteredElementCollector = New FilteredElementCollector(doc)
        views.AddRange(collector.WherePasses(compoundFilter).ToElements())
        For Each elem As Element In views
            Dim view As View = TryCast(elem, View)
            ' A reference plane fails the TryCast and is kept, while a view is kept only when it
            ' is not a template.
            If view Is Nothing OrElse view.IsTemplate = False Then
                Dim aName As String = elem.Name
                ' Under Option Compare Text these "=" tests ignore case, so a view named "top"
                ' matches "Top".
                If aName = "Top" OrElse aName = "Avant" OrElse aName = "Nord" OrElse aName = "Bottom" OrElse aName = "Arrière" OrElse aName = "Sud" OrElse aName = "Right" OrElse aName = "Droite" OrElse aName = "Ouest" OrElse aName = "Left" OrElse aName = "Gauche" OrElse aName = "Est" OrElse aName = "Level 1" OrElse aName = "Niveau 0 Fini" OrElse aName = "Niveau -1 Fini" Then

                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Scans every View element and returns the first one whose name matches, or Nothing if none
    ''' does.
    ''' </summary>
    Public Shared Function GetViewByName(ByVal name As String, ByVal doc As Document) As View
        Dim rtrVw As View = Nothing

        Dim filterView As New FilteredElementCollector(doc)
        filterView.OfClass(GetType(View))

        Dim itorView As FilteredElementIterator = filterView.GetElementIterator()
        ' Reset places the iterator before the first element, so the first MoveNext lands on the
        ' first view.
        itorView.Reset()

        While itorView.MoveNext()
            rtrVw = TryCast(itorView.Current, View)
            ' String.Equals is an ordinal, case-sensitive comparison that Option Compare Text does
            ' not affect, so "level 1" does not find "Level 1".
            If rtrVw.Name.Equals(name) Then Return rtrVw
        End While

        Return Nothing
    End Function

    Public Shared Function View3DExist(doc As Document) As Boolean
        Try
            ' FirstOrDefault returns Nothing for a document with no 3D views, and template views
            ' count here.
            Dim first3DView = (New FilteredElementCollector(doc).OfClass(GetType(View3D)).Cast(Of View3D)).FirstOrDefault
            Return first3DView IsNot Nothing
        Catch ex As Exception
        End Try
        Return False
    End Function

    Public Shared Function View3DNoTemplateExist(doc As Document) As Boolean
        Try
            ' First with a predicate throws when no non-template 3D view exists, and the Catch
            ' below turns that into False.
            Dim exist = (New FilteredElementCollector(doc)).OfClass(GetType(View3D)).Cast(Of View3D).First(Function(v3) Not v3.IsTemplate)
            Return True
        Catch ex As Exception
        End Try
        Return False
    End Function
    Public Shared Function CreateView3D(doc As Document) As View3D
        ' First throws if the document has no three-dimensional ViewFamilyType. As a model change,
        ' the whole method must run inside an open Revit transaction.
        Dim viewFamilyId As ElementId = FindViewTypes(doc, ViewType.ThreeD).First.Id
        Dim newView As View3D = View3D.CreateIsometric(doc, viewFamilyId)
        ' Revit requires view names to be unique, so a second call in the same document fails at
        ' this assignment.
        newView.Name = "Gravity 3dView"
        ' A scale of 50 gives a 1:50 view.
        newView.Scale = 50
        newView.Discipline = ViewDiscipline.Coordination
        newView.DetailLevel = ViewDetailLevel.Fine
        newView.DisplayStyle = DisplayStyle.ShadingWithEdges
        Return newView
    End Function
    Public Shared Function FindViewTypes(doc As Document, viewType As ViewType) As IEnumerable(Of ViewFamilyType)
        ' Passing False for the inverted flag keeps ViewFamilyType elements instead of excluding
        ' them. The query is deferred and runs only when the caller enumerates the result.
        Dim viewFamilyTypes = (New FilteredElementCollector(doc)).WherePasses(New ElementClassFilter(GetType(ViewFamilyType), False)).Cast(Of ViewFamilyType)
        ' Maps each ViewType to the matching ViewFamily. For example, EngineeringPlan selects
        ' StructuralPlan families and Rendering selects ImageView families.
        Select Case viewType
            Case ViewType.FloorPlan
                Return viewFamilyTypes.Where(Function(e) e.ViewFamily = ViewFamily.FloorPlan)
            Case ViewType.EngineeringPlan
                Return viewFamilyTypes.Where(Function(e) e.ViewFamily = ViewFamily.StructuralPlan)
            Case ViewType.CeilingPlan
                Return viewFamilyTypes.Where(Function(e) e.ViewFamily = ViewFamily.CeilingPlan)
            Case ViewType.AreaPlan
                Return viewFamilyTypes.Where(Function(e) e.ViewFamily = ViewFamily.AreaPlan)
            Case ViewType.Section
                Return viewFamilyTypes.Where(Function(e) e.ViewFamily = ViewFamily.Section)
            Case ViewType.Elevation
                Return viewFamilyTypes.Where(Function(e) e.ViewFamily = ViewFamily.Elevation)
            Case ViewType.ThreeD
                Return viewFamilyTypes.Where(Function(e) e.ViewFamily = ViewFamily.ThreeDimensional)
            Case ViewType.Rendering
                Return viewFamilyTypes.Where(Function(e) e.ViewFamily = ViewFamily.ImageView)
            Case ViewType.Walkthrough
                Return viewFamilyTypes.Where(Function(e) e.ViewFamily = ViewFamily.Walkthrough)
            Case ViewType.DrawingSheet
                Return viewFamilyTypes.Where(Function(e) e.ViewFamily = ViewFamily.Sheet)
            Case ViewType.Schedule
                Return viewFamilyTypes.Where(Function(e) e.ViewFamily = ViewFamily.Schedule)
            Case ViewType.CostReport
                Return viewFamilyTypes.Where(Function(e) e.ViewFamily = ViewFamily.CostReport)
            Case ViewType.LoadsReport
                Return viewFamilyTypes.Where(Function(e) e.ViewFamily = ViewFamily.LoadsReport)
            Case ViewType.PresureLossReport
                Return viewFamilyTypes.Where(Function(e) e.ViewFamily = ViewFamily.PressureLossReport)
            Case ViewType.ColumnSchedule
                Return viewFamilyTypes.Where(Function(e) e.ViewFamily = ViewFamily.GraphicalColumnSchedule)
            Case ViewType.PanelSchedule
                Return viewFamilyTypes.Where(Function(e) e.ViewFamily = ViewFamily.PanelSchedule)
            Case ViewType.Detail
                Return viewFamilyTypes.Where(Function(e) e.ViewFamily = ViewFamily.Detail)
            Case ViewType.DraftingView
                Return viewFamilyTypes.Where(Function(e) e.ViewFamily = ViewFamily.Drafting)
            Case ViewType.Legend
                Return viewFamilyTypes.Where(Function(e) e.ViewFamily = ViewFamily.Legend)
            Case ViewType.Undefined
                Return viewFamilyTypes.Where(Function(e) e.ViewFamily = ViewFamily.Invalid)
            Case Else
                ' Any ViewType without a case here returns every ViewFamilyType unfiltered.
                Return viewFamilyTypes
        End Select
    End Function
    ''' <summary>
    ''' Returns all non-template 3D views, or an empty list when the document has none.
    ''' </summary>
    Public Shared Function List3dViews(doc As Document) As List(Of View3D)
        Dim views As New List(Of View3D)
        Dim filterView As New FilteredElementCollector(doc)
        filterView.OfClass(GetType(View3D))
        Dim itorView As FilteredElementIterator = filterView.GetElementIterator()
        itorView.Reset()
        While itorView.MoveNext()
            Dim v3d As View3D = TryCast(itorView.Current, View3D)
            If v3d IsNot Nothing Then
                If v3d.IsTemplate = False Then views.Add(v3d)
            End If
        End While
        Return views
    End Function
    Public Shared Function GetFirstView3D(doc As Document) As View3D
        Dim Is3DView As View3D = Nothing
        Try
            ' If no non-template 3D view exists, First throws, the exception is swallowed and
            ' Nothing is returned.
            Is3DView = (New FilteredElementCollector(doc)).OfClass(GetType(View3D)).Cast(Of View3D).First(Function(v3) Not v3.IsTemplate)
        Catch ex As Exception
        End Try
        Return Is3DView
    End Function
    Public Shared Function Get3dView(doc As Document) As View3D
        ' This is the same query as GetFirstView3D, but here the exception from First reaches the
        ' caller when no non-template 3D view exists.
        Return (New FilteredElementCollector(doc)).OfClass(GetType(View3D)).Cast(Of View3D).First(Function(v3) Not v3.IsTemplate)
    End Function
End Class
