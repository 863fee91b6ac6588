Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Gravity.API.ExternalFamilyBrowser

Namespace ExternalFamilyBrowser
    ''' <summary>017's ribbon commands loading listed families into a document of the Revit stand-in.</summary>
    Public Class LoadListTests

        Private Shared Function FamilyNames(Doc As Document) As String()
            Return Doc.Elements.OfType(Of Family)().Select(Function(f) f.Name).OrderBy(Function(n) n).ToArray()
        End Function

        Private Shared Function MakeFamilies(Folder As String, ParamArray Names As String()) As List(Of String)
            Directory.CreateDirectory(Folder)
            Return Names.Select(Function(n)
                                    Dim F = Path.Combine(Folder, n & ".rfa")
                                    File.WriteAllText(F, "rfa")
                                    Return F
                                End Function).ToList()
        End Function

        <Fact>
        Public Sub CmdLoadTempListLoadsTheFamiliesOfTempListFiles()
            Dim Work = Path.Combine(Path.GetTempPath(), "T" & Guid.NewGuid().ToString("N"))
            Dim Families = MakeFamilies(Work, "Coude", "Te")
            ' Where the external explorer leaves its temporary list (fixed, under the common data folder).
            Dim ListFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Gravity\Common Datas\ExternalExplorer\ListImport")
            Dim ListFile = Path.Combine(ListFolder, "TempListFiles.elx")
            Directory.CreateDirectory(ListFolder)
            File.WriteAllText(ListFile, "<root>" & String.Concat(Families.Select(Function(f) "<file>" & f & "</file>")) & "</root>")
            Try
                Dim Doc As New Document()
                Dim UiApp As New UIApplication(Doc.Application) With {.ActiveUIDocument = New UIDocument(Doc)}
                Dim Cmd As New CmdLoadTempList()
                Assert.True(Cmd.IsCommandAvailable(UiApp, New CategorySet()))
                ' The stand-in's TaskDialog answers the confirmation with its default button (Yes).
                Assert.Equal(Result.Succeeded, Cmd.Execute(New ExternalCommandData(UiApp), "", New ElementSet()))
                Assert.Equal({"Coude", "Te"}, FamilyNames(Doc))

                Doc.IsFamilyDocument = True
                Assert.False(Cmd.IsCommandAvailable(UiApp, New CategorySet()))
                Assert.False(Cmd.IsCommandAvailable(New UIApplication(Doc.Application), New CategorySet()))
            Finally
                File.Delete(ListFile)
                Directory.Delete(Work, True)
            End Try
        End Sub

        <Fact>
        Public Sub CmdLoadTempListReportsABatchRolledBackAsFailed()
            Dim Work = Path.Combine(Path.GetTempPath(), "T" & Guid.NewGuid().ToString("N"))
            Dim Families = MakeFamilies(Work, "Coude")
            Dim ListFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Gravity\Common Datas\ExternalExplorer\ListImport")
            Dim ListFile = Path.Combine(ListFolder, "TempListFiles.elx")
            Directory.CreateDirectory(ListFolder)
            ' The empty entry makes LoadFamily throw, so the transaction of the whole list is rolled back.
            File.WriteAllText(ListFile, "<root><file>" & Families(0) & "</file><file></file></root>")
            Try
                Dim Doc As New Document()
                Dim UiApp As New UIApplication(Doc.Application) With {.ActiveUIDocument = New UIDocument(Doc)}
                Dim Message As String = ""
                Assert.Equal(Result.Failed, New CmdLoadTempList().Execute(New ExternalCommandData(UiApp), Message, New ElementSet()))
                Assert.NotEmpty(Message)
            Finally
                File.Delete(ListFile)
                Directory.Delete(Work, True)
            End Try
        End Sub

        ''' <summary>
        ''' CmdLoadCustomList.Execute asks for the list through WPF's OpenFileDialog, which does not run
        ''' under Mono: its loading (LoadFamilies) is run on the paths of a list instead.
        ''' </summary>
        <Fact>
        Public Sub CmdLoadCustomListCountsOnlyTheFamiliesNewlyLoaded()
            Dim Work = Path.Combine(Path.GetTempPath(), "T" & Guid.NewGuid().ToString("N"))
            Dim Families = MakeFamilies(Work, "Bride", "Collier", "Manchon")
            Families.Add(Path.Combine(Work, "Absente.rfa"))
            Try
                Dim Doc As New Document()
                Dim Cmd As New CmdLoadCustomList()
                Assert.Equal(1, Cmd.LoadFamilies(Doc, Families.Take(1).ToList()))
                ' Bride is already in the document and Absente.rfa does not exist.
                Assert.Equal(2, Cmd.LoadFamilies(Doc, Families))
                Assert.Equal({"Bride", "Collier", "Manchon"}, FamilyNames(Doc))
            Finally
                Directory.Delete(Work, True)
            End Try
        End Sub
    End Class
End Namespace
