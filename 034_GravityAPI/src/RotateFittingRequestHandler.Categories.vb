Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

Partial Public Module RotateFittingRequestHandler

    ''' <summary>
    ''' The selected elements the rotate dialog can turn: family instances of the categories its
    ''' pick accepts (pipe and duct fittings, pipe accessories, mechanical equipment, plumbing
    ''' fixtures).
    ''' </summary>
    Private Function GetApplicableCategories(ByVal UiDoc As UIDocument, ByVal Ids As ICollection(Of ElementId)) As List(Of ElementId)
        Dim Applicable As BuiltInCategory() = {BuiltInCategory.OST_PipeAccessory, BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_DuctFitting,
                                               BuiltInCategory.OST_MechanicalEquipment, BuiltInCategory.OST_PlumbingFixtures}
        Return Ids.Where(Function(id)
                             Dim e As Element = UiDoc.Document.GetElement(id)
                             Return TypeOf e Is FamilyInstance AndAlso e.Category IsNot Nothing AndAlso Applicable.Contains(CType(e.Category.Id.Value, BuiltInCategory))
                         End Function).ToList()
    End Function

End Module
