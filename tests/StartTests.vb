<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests
    <Fact>
    Sub StartLoadsTheLeagueFolderAndOpensTheWindow()
        Dim output = RunProgram("", "page dates")

        Assert.Contains("page: html/dates.html", output)
        Assert.Equal(0, UserLoaded)
        Assert.Equal(4, PlayerList.Count)
        Assert.Equal("Mike", PlayerList.Item(2).GetFirstName())
        Assert.Equal(5, CountryList.Item("Spain").Region)
        Assert.Equal(3, CollegeList.Item("Kansas").Region)
        ' Game logs in date order, and a season line for every player, empty where he has none.
        Dim logs As Collection = PlayerList.Item(1).clsGameStatsList
        Assert.Equal({199, 244}, From g As clsGameStat In logs Select CInt(g.GameDate))
        Assert.Equal(4, CurrentStatsList.Count)
        Assert.Null(CurrentStatsList.Item(4).PPG)
        Assert.NotNull(g_ownerDB(2))
        ' Until a list page sets its own, the cards step through the players in id order.
        Assert.Equal({1, 2, 3, 4, 0}, CardOrder.Skip(1).Take(5))
    End Sub

    <Fact>
    Sub StartWithoutALeagueFolderSaysHowToCallIt()
        Dim output As New IO.StringWriter
        Dim standardOutput = Console.Out
        Console.SetOut(output)
        Try
            Program.Main({})
        Finally
            Console.SetOut(standardOutput)
        End Try
        Assert.Contains("Usage: DDSPB2021.exe LEAGUEFOLDER", output.ToString())
    End Sub
End Class
