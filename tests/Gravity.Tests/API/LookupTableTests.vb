Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Gravity.API
Imports Gravity.API.Common
Imports Gravity.WIN.Common.RegistreUtils

''' <summary>CmdListLookupTable and the size table reader it shares with the properties pane (CsLookupTableDim).</summary>
Public Class LookupTableTests
    Implements IDisposable

    ' The reader looks for the gas-thread table in the families folder that the installer records
    ' for the add-in version (Addins.ini beside the tests says 2025); else it asks for the folder.
    Private ReadOnly OldFamiliesFolder As String = CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, "2025", "FAMILIES", "GravityFamilyBasePath", String.Empty, False)

    Public Sub New()
        CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, "2025", "FAMILIES", "GravityFamilyBasePath", Path.GetTempPath())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, "2025", "FAMILIES", "GravityFamilyBasePath", OldFamiliesFolder)
        ' Each test's document numbers its elements from the same start, so a family of another
        ' test would find this test's tables.
        FamilySizeTableManager.Managers.Clear()
    End Sub

    ''' <summary>A fitting whose Table_Dim names the table Coudes; the family holds the given table, if any.</summary>
    Private Shared Function AddTableFitting(s As RevitScene, Optional tableName As String = Nothing, Optional table As FamilySizeTable = Nothing) As FamilyInstance
        Dim family = s.Doc.AddElement(New Family With {.Name = "Coude"})
        Dim symbol = s.Doc.AddElement(New FamilySymbol With {.Name = "PEHD", .Family = family})
        Dim fitting = s.AddFitting(XYZ.Zero, New XYZ(-0.2, 0, 0), -XYZ.BasisX, New XYZ(0, 0.2, 0), XYZ.BasisY)
        fitting.Symbol = symbol
        fitting.TypeId = symbol.Id
        fitting.AddParameter(New Autodesk.Revit.DB.Parameter("Table_Dim", "Coudes"))
        If tableName IsNot Nothing Then
            Dim manager As New FamilySizeTableManager()
            manager.Tables.Add(tableName, table)
            FamilySizeTableManager.Managers(family.Id) = manager
        End If
        Return fitting
    End Function

    <Fact>
    Public Sub ListingCancelsForAFittingWhoseFamilyHasNoTableOfTheGivenName()
        Dim s As New RevitScene()
        Dim fitting = AddTableFitting(s)
        s.Pick(fitting, XYZ.Zero)
        Assert.Equal(Result.Cancelled, s.Run(New CmdListLookupTable()))
        Dim other = AddTableFitting(s, "Autre", New FamilySizeTable())
        Dim lookup As New CsLookupTableDim(other, True)
        Assert.True(lookup.TableDimExist)
        Assert.Null(lookup.FamilySizeTable)
        Assert.Equal({"-Aucun-"}, lookup.ListDiameters)
    End Sub

    <Fact>
    Public Sub ANumberColumnOtherThanTheTypeColumnsKeepsItsValues()
        Dim s As New RevitScene()
        Dim table As New FamilySizeTable()
        table.Columns.Add(New FamilySizeTableColumn("Article", New ForgeTypeId(), New ForgeTypeId()))
        table.Columns.Add(New FamilySizeTableColumn("d", SpecTypeId.Length, UnitTypeId.Millimeters))
        table.Columns.Add(New FamilySizeTableColumn("Ep", SpecTypeId.Number, New ForgeTypeId()))
        table.Rows.Add({"A20", "20", "2.5"})
        Dim lookup As New CsLookupTableDim(AddTableFitting(s, "Coudes", table), False)
        Assert.Equal(2.5D, lookup.TableDim.Rows(0)("Ep"))
        Assert.Equal(20.0, lookup.TableDim.Rows(0)("d"))
    End Sub

End Class
