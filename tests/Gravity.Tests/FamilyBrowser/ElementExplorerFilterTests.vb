Imports Autodesk.Revit.DB
Imports Gravity.API.FamilyBrowser

Namespace FamilyBrowser
    ''' <summary>035's explorer filter by API type, on family types of the Revit stand-in.</summary>
    Public Class ElementExplorerFilterTests

        ''' <summary>A type passes when its Api_Type (or, lacking it, its ApiType) is any entry of the filter, not only the first.</summary>
        <Fact>
        Public Sub ApiTypeMatchesAnyEntryOfTheFilter()
            Dim Filter As New List(Of String) From {"ELM_CONSTRUCTION", "CLAMP"}
            Dim Clamp As New FamilySymbol()
            Clamp.AddParameter(New Parameter("Api_Type", "CLAMP"))
            Dim OldClamp As New FamilySymbol()
            OldClamp.AddParameter(New Parameter("ApiType", "CLAMP"))

            Assert.True(ElementExplorerFilter.IsAPI_Type(Clamp, Filter))
            Assert.True(ElementExplorerFilter.IsAPI_Type(OldClamp, Filter))
            Assert.False(ElementExplorerFilter.IsAPI_Type(Clamp, New List(Of String) From {"ELM_CONSTRUCTION"}))
        End Sub

    End Class
End Namespace
