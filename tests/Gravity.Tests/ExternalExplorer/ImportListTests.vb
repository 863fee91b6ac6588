Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Gravity.API.ExternalFamilyBrowser
Imports Gravity.WIN.Common.FilesFoldersExplorer
Imports Gravity.WIN.Common.RegistreUtils
Imports Gravity.Wpf.ExternalExplorer.DataTools

Namespace ExternalExplorer
    ''' <summary>
    ''' The explorer's import list as its view model fills and writes it (GridViewModel itself holds
    ''' WPF images, which Mono cannot load): the families of a sub-category, written as
    ''' TempListFiles.elx, are what 017's CmdLoadTempList loads into Revit.
    ''' </summary>
    Public Class ImportListTests

        <Fact>
        Public Sub CmdLoadTempListLoadsTheFamiliesOfTheListTheExplorerWrote()
            Dim Work = Path.Combine(Path.GetTempPath(), "E" & Guid.NewGuid().ToString("N"))
            Dim Node = Path.Combine(Work, "Raccords de canalisation", "Geberit PE-DB20")
            Directory.CreateDirectory(Node)
            For Each F In {"Te.rfa", "Coude.rfa", "Notice.txt"}
                File.WriteAllText(Path.Combine(Node, F), "rfa")
            Next
            Dim Held = CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, "Win", "EXTERNAL EXPLORER", "DefaultFamilyPath", String.Empty, False)
            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, "Win", "EXTERNAL EXPLORER", "DefaultFamilyPath", Work)
            Dim ListFile = FileFolderExplorerUtils.GetTempListImportFile()
            Try
                ' The sub-category's NodePath (Categorie>SousCategorie) under the families folder.
                Dim Families = FileFolderExplorerUtils.GetNodeFamilyFiles("Raccords de canalisation>Geberit PE-DB20")
                Assert.Equal({"Coude.rfa", "Te.rfa"}, Families.Select(Function(f) Path.GetFileName(f)))
                Assert.Empty(FileFolderExplorerUtils.GetNodeFamilyFiles("Raccords de canalisation>Divers"))

                XmlDatasTools.SaveImportList(Families, ListFile)
                Dim Doc As New Document()
                Dim UiApp As New UIApplication(Doc.Application) With {.ActiveUIDocument = New UIDocument(Doc)}
                ' The stand-in's TaskDialog answers the confirmation with its default button (Yes).
                Assert.Equal(Result.Succeeded, New CmdLoadTempList().Execute(New ExternalCommandData(UiApp), "", New ElementSet()))
                Assert.Equal({"Coude", "Te"}, Doc.Elements.OfType(Of Family)().Select(Function(f) f.Name).OrderBy(Function(n) n))
            Finally
                CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, "Win", "EXTERNAL EXPLORER", "DefaultFamilyPath", Held)
                File.Delete(ListFile)
                Directory.Delete(Work, True)
            End Try
        End Sub

    End Class
End Namespace
