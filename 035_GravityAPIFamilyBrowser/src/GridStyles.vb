' Routes a double-click on a grid symbol to the explorer's PlaceSymbol call, ignoring sender and
' event arguments.
Partial Class GridStyles

    Public Sub Symbol_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        DockPageExplorer.DockPageExplorerClass.PlaceSymbol()
    End Sub

End Class
