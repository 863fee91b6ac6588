''' <summary>
''' Declares one conversion from a Revit UI ribbon item to an Autodesk.Windows ribbon item.
''' </summary>
Interface IUIRevitItemConverter

    Function GetRibbonItem(ByVal item As Autodesk.Revit.UI.RibbonItem) As Autodesk.Windows.RibbonItem

End Interface
