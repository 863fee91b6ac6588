Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

''' <summary>
''' Registers the family explorer pane when InitApplication has not (licence closed at
''' startup): the same page and external event InitApplication builds, docked on the right.
''' </summary>
Public Class CmdRegisterFamilyExplorerDockPane

    Public Shared Property DockPage_Explorer As FamilyBrowser.DockPageExplorer

    Public Function Execute(ByVal UiApp As UIApplication) As Result
        Dim Handler = New Gravity.API.FamilyBrowser.ExternalEvent_Explorer
        Dim ExEvent = Autodesk.Revit.UI.ExternalEvent.Create(Handler)
        DockPage_Explorer = New Gravity.API.FamilyBrowser.DockPageExplorer(ExEvent, Handler)
        Handler.DockPageExplorer = DockPage_Explorer

        Dim dps As New DockablePaneState With {.DockPosition = DockPosition.Right}
        Gravity.API.UI.Common.DockExtensions.RegisterDockablePane(UiApp, New DockablePaneId(Gravity.WIN.Common.Constant.DockConstants.IdDpExplorer), "Explorateur de familles", DockPage_Explorer, dps)
        Return Result.Succeeded
    End Function

End Class
