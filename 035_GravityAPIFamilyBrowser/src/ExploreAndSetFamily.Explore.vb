Imports Gravity.Win.Common
Imports Autodesk.Revit.DB

Partial Public Class ExploreAndSetFamily

    ''' <summary>
    ''' Fills the explorer's grid with the families of the document that pass the pane's filters:
    ''' its category (INVALID: every category), its API type and its manufacturer names. As in
    ''' ExploreHistory, a project leaves its shared families out.
    ''' </summary>
    Public Shared Sub ExploreFamily(ByVal doc As Document, ByVal DockPage_Explorer As DockPageExplorer)

        DockPage_Explorer.ActiveDocument = doc
        DockPage_Explorer.ClearAllFilter()
        DockPage_Explorer.CollectionDataFamily.Clear()
        If doc Is Nothing Then Exit Sub

        ' Without a category the collector gives the families, with one the family types.
        Dim Families = GetFilteredElement(doc, DockPage_Explorer.FilterBuiltInCategory) _
            .Select(Function(e) If(TypeOf e Is FamilySymbol, CType(e, FamilySymbol).Family, TryCast(e, Family))) _
            .Where(Function(f) f IsNot Nothing).Distinct()

        For Each eFamily As Family In Families
            If Not doc.IsFamilyDocument AndAlso FamilyIsShared(eFamily) Then Continue For
            If Not ElementExplorerFilter.IsAPI_Type(doc, eFamily, DockPage_Explorer.ApiTypeFilter) Then Continue For
            If DockPage_Explorer.FabricantsFilter.Count > 0 AndAlso Not ElementExplorerFilter.IsFabricantName(doc, eFamily, DockPage_Explorer.FabricantsFilter) Then Continue For
            AddToData(DockPage_Explorer.CollectionDataFamily, eFamily)
        Next

    End Sub

End Class

Partial Public Class ExplorerDocumentSchema

    ''' <summary>The GUIDs of the explorer's schemas, as text (the same value as SchemaGuid).</summary>
    Public NotInheritable Class ExplorerSchemaGUIDName
        Public Const SCHEMA_EXPLORER As String = "0584A364-FA50-45AF-A913-11316218EA54"
    End Class

End Class
