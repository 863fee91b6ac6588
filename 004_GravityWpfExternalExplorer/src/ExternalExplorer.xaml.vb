''' <summary>
''' The explorer window: a sub-category chosen in the tree shows its families; the families selected
''' there join the import list, which is written for 017's CmdLoadTempList.
''' </summary>
Partial Public Class ExternalExplorer

    Private ReadOnly Property Model As ViewModels.TreeViewModel
        Get
            Return CType(DataContext, ViewModels.TreeViewModel)
        End Get
    End Property

    Private Sub Tree_SelectedItemChanged(sender As Object, e As System.Windows.RoutedPropertyChangedEventArgs(Of Object))
        Dim Sous = TryCast(e.NewValue, ViewModels.SousCategorie)
        If Sous IsNot Nothing Then Model.ShowFamilies(Sous.NodePath)
    End Sub

    Private Sub ExplorerGrid_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        Model.SelectedDataItems = ExplorerGrid.SelectedItems.Cast(Of Object)().ToArray()
    End Sub

    Private Sub BtnAddImport_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Model.AddSelectedToImport()
    End Sub

    Private Sub BtnWriteImportList_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        System.Windows.MessageBox.Show(Model.WriteImportList() & " famille(s) dans la liste temporaire, à charger depuis Revit.", "Liste d'import")
    End Sub

    Private Sub BtnPreferences_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim Preferences As New UserPreferences.ExternalFamilyPreferences() With {.Owner = Me}
        Preferences.ShowDialog()
    End Sub

End Class
