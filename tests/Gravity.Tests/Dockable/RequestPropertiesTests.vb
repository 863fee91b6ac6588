Imports Gravity.API.UI.Dockable

''' <summary>The Idling request of the "Gravity Propriétés" pane (030): plain logic, no WPF.</summary>
Public Class RequestPropertiesTests

    <Fact>
    Public Sub ARequestIsTakenOnceAndTheLastOneMadeWins()
        Dim request As New Request_Properties()
        ' A request that was never made is taken as None.
        Assert.Equal(RequestId_Properties.None, request.Take())
        request.Make(RequestId_Properties.Apply)
        request.Make(RequestId_Properties.Apply)
        ' Two identical Makes are taken once: the first Take returns Apply and clears it.
        Assert.Equal(RequestId_Properties.Apply, request.Take())
        Assert.Equal(RequestId_Properties.None, request.Take())
        request.Make(RequestId_Properties.Apply)
        request.Make(RequestId_Properties.None)
        ' A later Make replaces the earlier one, even with None, which drops the pending Apply.
        Assert.Equal(RequestId_Properties.None, request.Take())
    End Sub
End Class
