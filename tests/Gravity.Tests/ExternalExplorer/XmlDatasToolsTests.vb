Imports System.Xml.Linq
Imports Gravity.Wpf.ExternalExplorer.DataTools

Namespace ExternalExplorer
    ''' <summary>
    ''' The family paths (DataFamilyPaths.xml) the explorer's data provider reads from its data folder.
    ''' DatasProvider itself holds a WPF XmlDataProvider field, so Mono cannot load it: not tested here.
    ''' </summary>
    Public Class XmlDatasToolsTests

        <Fact>
        Public Sub ReadsTheFamilyPathsOfEachSubCategory()
            Dim File = Path.Combine(Path.GetTempPath(), "DataFamilyPaths" & Guid.NewGuid().ToString("N") & ".xml")
            IO.File.WriteAllText(File,
                "<Datas><NodeFamilyPath Id=""S1""><FamilyBasePath>C:\B</FamilyBasePath><FamilyVersion>2022</FamilyVersion><FamilyFolder>F</FamilyFolder><FamilyFullPath>C:\Old</FamilyFullPath></NodeFamilyPath>" &
                "<NodeFamilyPath Id=""S2""><FamilyBasePath>D:\</FamilyBasePath><FamilyVersion></FamilyVersion><FamilyFolder>G</FamilyFolder><FamilyFullPath>D:\G</FamilyFullPath></NodeFamilyPath></Datas>")
            Try
                Dim Tools As New XmlDatasTools(XDocument.Load(File), File)

                Assert.True(Tools.ExistIdAttribut("s1"))
                Assert.False(Tools.ExistIdAttribut("S3"))
                ' A sub-category's paths are rebuilt from base, version and folder; the stored full
                ' paths are listed as written.
                Assert.Equal({Path.Combine("C:\B", "2022", "F")}, Tools.GetPaths("S1"))
                Assert.Empty(Tools.GetPaths("S3"))
                Assert.Equal({"C:\Old", "D:\G"}, Tools.GetPaths())
                Assert.True(Tools.ExitPath("d:\g"))
            Finally
                IO.File.Delete(File)
            End Try
        End Sub

    End Class
End Namespace
