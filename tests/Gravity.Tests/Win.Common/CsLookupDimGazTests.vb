Imports System.Data
Imports Gravity.WIN.Common
Imports Microsoft.Win32
Imports Gravity.WIN.Common.RegistreUtils

Namespace Win.Common
    Public Class CsLookupDimGazTests

        ''' <summary>
        ''' The first header cell is empty and becomes the Diameter column; every other cell has the
        ''' form name##type##unit. The two data rows differ in Type (1 and 2) and IsGaz (1 and 0).
        ''' </summary>
        Private Const Csv As String = ",d##length##millimeters,Type##other##,di##length##millimeters,de##length##millimeters,lg##length##millimeters,DN##length##millimeters,IsGaz##number##general" & vbLf &
                                      "3/4,26.9,1,21.7,26.9,20,20,1" & vbLf &
                                      "1,33.7,2,27.3,33.7,25,25,0" & vbLf

        <Fact>
        Public Sub ReadsTheGasDiametersOfTheCsvIntoTableAndItems()
            Dim FileName As String = Path.GetTempFileName()
            File.WriteAllText(FileName, Csv)
            Try
                ' The file exists, so this version name plays no part in finding it.
                Dim Lookup As New CsLookupDimGaz(FileName, "2025")
                Assert.True(Lookup.ExistCvsDimGaz)
                Dim Table = Lookup.DimGazDataTable
                ' The empty first header becomes "Diameter", and the other names are taken from
                ' the text before the first ##.
                Assert.Equal(New String() {"Diameter", "d", "Type", "di", "de", "lg", "DN", "IsGaz"}, Table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray())
                ' A length column is typed Double, while Type, declared as other, stays String.
                Assert.Equal(GetType(Double), Table.Columns("d").DataType)
                Assert.Equal(GetType(String), Table.Columns("Type").DataType)
                Dim Items = Lookup.DimGazCollection
                Assert.Equal(2, Items.Count)
                ' The inch mark is appended to the first cell, so "3/4" becomes 3/4".
                Assert.Equal("3/4""", Items(0).Diameter)
                Assert.Equal(26.9, Items(0).d)
                ' Type is a string in the table but an item's Type compares equal to the number 2.
                Assert.Equal(2, Items(1).Type)
                ' IsGaz 1 reads True and 0 reads False.
                Assert.True(Items(0).IsGaz)
                Assert.False(Items(1).IsGaz)
            Finally
                File.Delete(FileName)
            End Try
        End Sub

        <Fact>
        Public Sub ReadsARowWithABlankLengthAndAnIsGazWrittenAsADecimal()
            Dim FileName As String = Path.GetTempFileName()
            ' The added row leaves di and lg blank and writes IsGaz as "1.0".
            File.WriteAllText(FileName, Csv & "1/2,21.3,1,,21.3,,15,1.0" & vbLf)
            Try
                Dim Items = New CsLookupDimGaz(FileName, "2025").DimGazCollection
                Assert.Equal(3, Items.Count)
                ' A blank length cell gives 0.0 rather than failing the row.
                Assert.Equal(0.0, Items(2).di)
                Assert.Equal(15.0, Items(2).DN)
                ' "1.0" reads as True, the same as "1".
                Assert.True(Items(2).IsGaz)
            Finally
                File.Delete(FileName)
            End Try
        End Sub

        <Fact>
        Public Sub FindsRacGazUnderTheFamilyBasePathWhenTheGivenCsvIsMissing()
            Dim Version As String = "T" & Guid.NewGuid().ToString("N")
            Dim BasePath As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Version)).FullName
            Dim Folder As String = Directory.CreateDirectory(Path.Combine(BasePath, "Common\Lookup Tables")).FullName
            File.WriteAllText(Path.Combine(Folder, "RAC_GAZ.csv"), Csv)
            ' The base path is stored where the lookup reads it for this version, under FAMILIES.
            CsRegistre.SetRegSZ(RegRootKey.HKCU, Version, "FAMILIES", "GravityFamilyBasePath", BasePath)
            Try
                ' missing.csv does not exist, so the lookup falls back to BasePath\Common\Lookup
                ' Tables\RAC_GAZ.csv.
                Dim Lookup As New CsLookupDimGaz(Path.Combine(BasePath, "missing.csv"), Version)
                Assert.True(Lookup.ExistCvsDimGaz)
                ' CsvFileName names the fallback file, not the path that was given.
                Assert.Equal("RAC_GAZ.csv", Path.GetFileName(Lookup.CsvFileName))
                Assert.Equal(2, Lookup.DimGazCollection.Count)
            Finally
                Registry.CurrentUser.DeleteSubKeyTree(CsRegistre.REG_KEY_GRAVITY_KEYNAME & Version, False)
                Directory.Delete(BasePath, True)
            End Try
        End Sub

    End Class
End Namespace
