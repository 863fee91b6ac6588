Imports System.Reflection
Imports Autodesk.Revit.UI
Imports Autodesk.Windows
Imports UIFramework

''' <summary>Convertir par une méthode interne un RibbonItem API Revit en RibbonItem Autodesk Windows</summary>
Friend Class InternalMethodUIRevitItemConverter
    Implements IUIRevitItemConverter

    ''' <summary>
    ''' Reflection on the non-public getRibbonItem: if the method is absent, GetMethod gives
    ''' Nothing and Invoke throws. Any result that is not an Autodesk.Windows.RibbonItem becomes
    ''' Nothing.
    ''' </summary>
    Public Function GetRibbonItem(item As Autodesk.Revit.UI.RibbonItem) As Autodesk.Windows.RibbonItem Implements IUIRevitItemConverter.GetRibbonItem
        Return TryCast(item.[GetType]().GetMethod("getRibbonItem", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(item, Nothing), Autodesk.Windows.RibbonItem)
    End Function
End Class

''' <summary>Convertir par une méthode interne un RibbonItem API Revit en RibbonItem Autodesk Windows (Utilisation dans le SearchItem)</summary>
Friend Class SearchItemUIRevitItemConverter
    Implements IUIRevitItemConverter

    ''' <summary>
    ''' Returns the first item whose AutomationName equals the API name, ordinal and
    ''' case-sensitive. Only top-level panel items are searched, and Nothing comes back if none
    ''' match.
    ''' </summary>
    Public Function GetRibbonItem(item As Autodesk.Revit.UI.RibbonItem) As Autodesk.Windows.RibbonItem Implements IUIRevitItemConverter.GetRibbonItem

        For Each ribTab As Autodesk.Windows.RibbonTab In RevitRibbonControl.RibbonControl.Tabs
            For Each ribPanel As Autodesk.Windows.RibbonPanel In ribTab.Panels
                For Each ribItem As Autodesk.Windows.RibbonItem In ribPanel.Source.Items
                    If Equals(ribItem.AutomationName, item.Name) Then Return ribItem
                Next
            Next
        Next

        Return Nothing
    End Function
End Class
