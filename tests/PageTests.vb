''' <summary>
''' Tests for the Key Dates and Milestone Tracker pages. Each test starts the program through
''' RunProgram on a new league folder, sometimes with SQL changes to game.db, and types page
''' commands. It then reads elements through Shown, or calls page functions with g_webUI.Execute and
''' searches the HTML they return. The window and the globals outlive RunProgram, so later Execute
''' calls act on the page the commands left open. The logo test writes a file under
''' League.GetLogoPath and deletes it in Finally, so the other tests still get the plain league
''' name.
''' </summary>
Public Class PageTests
    <Fact>
    Sub KeyDatesShowsTheLeagueTodayAndTheBackground()
        Dim output = RunProgram("", "page dates")

        Assert.Equal("Harbor League", Shown("center region"))
        Assert.Equal("Jan 16, 2022", Shown("right region"))
        Assert.Contains("background: app://backgrounds/bg.png", output)
    End Sub

    <Fact>
    Sub TheHeaderShowsTheLeagueLogoOnlyWhenItsFileExists()
        ' With no commands the program only loads the league, so the logo path can be read before
        ' any page is drawn.
        RunProgram("")
        Dim logo = League.GetLogoPath() & "harbor.png"
        IO.Directory.CreateDirectory(League.GetLogoPath())
        IO.File.WriteAllText(logo, "")
        Try
            ' The page is drawn again only after the file exists, because the header checks for
            ' the logo when it is drawn.
            g_webUI.Execute("page dates")
            Assert.Equal("<img style=vertical-align:middle height=27 src=disk://graphics/logos/harbor.png> Harbor League", Shown("center region"))
        Finally
            ' Deleting in Finally keeps the logo out of every later test, even when the assertion
            ' fails.
            IO.File.Delete(logo)
        End Try
    End Sub

    <Fact>
    Sub MilestoneTrackerShowsItsHeadings()
        Dim output = RunProgram("", "page milestones")

        Assert.Contains("Harbor League</font>", Shown("#leagueheading"))
        Assert.Contains("Milestone Tracker", Shown("#topheading"))
        Assert.Contains("background: app://backgrounds/bg.png", output)
    End Sub

    <Fact>
    Sub MilestoneTablesListThePlayersNearEachMilestoneHighestFirst()
        RunProgram("", "page milestones")

        ' The milestone tables are built on request, and each load call returns its table as HTML.
        Dim points As String = g_webUI.Execute("call loadShowPoints")
        ' The higher milestone's table comes first.
        Assert.True(points.IndexOf("20,000 Points") < points.IndexOf("10,000 Points"))
        ' Worked example: 20,000 − 19,700 = 300 to go.
        Assert.Contains("<a playerID = 2 class='player-link'>Mike Jones</a></td><td style='font-size:11px'>19,700 points</td><td style='font-size:11px'>300 to go", points)
        ' 10,000 − 9,620 = 380 to go.
        Assert.Contains("John Smith</a></td><td style='font-size:11px'>9,620 points</td><td style='font-size:11px'>380 to go", points)
        Assert.Contains("<b>2,000 Assists</b>", g_webUI.Execute("call loadShowAssists"))
        Assert.Contains("Mike Jones</a></td><td style='font-size:11px'>9,900 rebounds</td><td style='font-size:11px'>100 to go", g_webUI.Execute("call loadShowRebounds"))
        ' A milestone row has two empty cells, and its players' rows follow it: 2,000 − 1,962 = 38
        ' to go.
        Assert.Contains("<b>2,000 Steals</b></td><td></td><td></td></tr><tr><td style='font-size:11px'><a playerID = 1 class='player-link'>John Smith</a></td><td style='font-size:11px'>1,962 steals</td><td style='font-size:11px'>38 to go", g_webUI.Execute("call loadShowSteals"))
        ' Below 1,000 the milestone and the total are written without a separator.
        Dim blocks As String = g_webUI.Execute("call loadShowBlocks")
        ' 500 − 480 = 20 to go.
        Assert.Contains("<b>500 Blocks</b></td><td></td><td></td></tr><tr><td style='font-size:11px'><a playerID = 1 class='player-link'>John Smith</a></td><td style='font-size:11px'>480 blocks</td><td style='font-size:11px'>20 to go", blocks)
        ' A total above 1,000 in the same table keeps its separator.
        Assert.Contains("1,960 blocks", blocks)
    End Sub

    <Fact>
    Sub MilestoneWindowsLeaveOutTheirEdgesAndAnEmptyTableSaysSo()
        ' Player 1 at 9,500 is exactly 500 short of 10,000, and player 2 at 20,000 has reached his
        ' milestone, so both fall on the edges of their windows. Lowering player 1's assists to
        ' 100 leaves the assists table with no one.
        RunProgram("UPDATE Players SET CareerPoints = 9500, CareerAssists = 100 WHERE PlayerID = 1;
                    UPDATE Players SET CareerPoints = 20000 WHERE PlayerID = 2", "page milestones")

        Dim points As String = g_webUI.Execute("call loadShowPoints")
        ' No player is left in any points window.
        Assert.DoesNotContain("player-link", points)
        Assert.DoesNotContain("NONE IN RANGE", points)
        ' An empty assists table prints the italic marker in place of rows.
        Assert.Contains("<i>NONE IN RANGE</i>", g_webUI.Execute("call loadShowAssists"))
    End Sub
End Class
