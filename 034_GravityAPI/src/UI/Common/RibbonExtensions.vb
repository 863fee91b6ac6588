Imports System.Runtime.CompilerServices
Imports Autodesk.Revit.UI

Namespace UI.Common

    ''' <summary>
    ''' Finds a ribbon item by tab, panel and item name (the names given when the ribbon was
    ''' built). Nothing when the panel or the item is not there or is not a T.
    ''' </summary>
    Public Module RibbonExtensions

        <Extension>
        Public Function GetRibbonItem(Of T As RibbonItem)(ByVal App As UIControlledApplication, ByVal TabName As String, ByVal PanelName As String, ByVal ItemName As String) As T
            Return FindItem(Of T)(App.GetRibbonPanels(TabName), PanelName, ItemName)
        End Function

        <Extension>
        Public Function GetRibbonItem(Of T As RibbonItem)(ByVal App As UIApplication, ByVal TabName As String, ByVal PanelName As String, ByVal ItemName As String) As T
            Return FindItem(Of T)(App.GetRibbonPanels(TabName), PanelName, ItemName)
        End Function

        Private Function FindItem(Of T As RibbonItem)(Panels As IEnumerable(Of RibbonPanel), PanelName As String, ItemName As String) As T
            Dim Panel As RibbonPanel = Panels.FirstOrDefault(Function(p) p.Name = PanelName)
            If Panel Is Nothing Then Return Nothing
            Return TryCast(Panel.GetItems().FirstOrDefault(Function(i) i.Name = ItemName), T)
        End Function

    End Module

End Namespace
