''' <summary>
''' Tests for the rookie card modal. "modal rookiecard playerID=n" draws the header.
''' ShowRookieCardItems and ShowRookieStats then fill the rest. What the items show depends on who
''' is logged in through loadLogin, since each user has their own scouting. CountStars counts rating
''' stars in an element's HTML, and the navigation test uses SetCardOrder with ShowLastRookie and
''' ShowNextRookie.
''' </summary>
Public Class RookieCardTests
    <Fact>
    Sub APlayerLinkOpensHisRookieCardHeader()
        RunProgram("", "modal rookiecard playerID=3")

        Dim header = Shown("#rookiecardheader")
        Assert.Contains(">TOM </p>", header)
        Assert.Contains("<b>LEE</b>", header)
        ' The position is abbreviated, followed by two non-breaking spaces and the country flag.
        Assert.Contains("DRAFT POOL - SF&nbsp;&nbsp;<img src='disk://graphics/flags/usa.png'", header)
        Assert.Contains("6'8"" / 210 LBS", header)
        Assert.Contains("KANSAS", header)
        Assert.Equal("vbDisplayRookieCard()", g_webUI.Scripts.Last())
    End Sub

    <Fact>
    Sub AScoutedProspectInAFocusedRegionShowsEverything()
        ' Coach 1's team focuses on the prospect's region, so the charts and the full report are
        ' shown.
        Dim output = RunProgram("", "call loadLogin i1=1", "modal rookiecard playerID=3", "call ShowRookieCardItems")

        Assert.Contains("showpie = Y", output)
        ' The pie chart data is printed as name = value lines, next to the showpie flag.
        Assert.Contains("frpie1 = 25", output)
        Assert.Equal("55", Shown("#rc_collegescoring"))
        ' A Potential of 2000 is eight stars.
        Assert.Equal(8, CountStars(Shown("#rc_collegeoverall")))
        ' The report opens with a personality line, followed by the scouting text.
        Dim report = Shown("#rc_collegescoutreport")
        Assert.Contains("Tom is an outstanding personality.", report)
        Assert.Contains("<br><br>A smooth wing scorer.<br><br>Needs to add strength.", report)
    End Sub

    <Fact>
    Sub LessFocusOrNoScoutingShowsLess()
        ' Focus on the region only: the report, but no charts.
        Dim output = RunProgram("UPDATE Teams SET ScoutRegion3 = 30", "call loadLogin i1=1", "modal rookiecard playerID=3", "call ShowRookieCardItems")
        ' With less focus, the pie is turned off and the range chart explains why, but the report
        ' is still given.
        Assert.Contains("showpie = N", output)
        Assert.Contains("Did not focus enough on this region", Shown("#rc_rangechart"))
        Assert.Contains("A smooth wing scorer.", Shown("#rc_collegescoutreport"))

        ' A coach without a team who has not scouted him: his original potential of 3 is six stars.
        g_webUI.Execute("call loadLogin i1=2")
        g_webUI.Execute("call ShowRookieCardItems")
        ' An unscouted prospect shows ? for his scoring.
        Assert.Equal("?", Shown("#rc_collegescoring"))
        Assert.Equal(6, CountStars(Shown("#rc_collegeoverall")))
        ' The player types say he was not scouted.
        Assert.Contains("Not Scouted", Shown("#rc_playertypes"))
        Assert.Contains("did not bring him in for an interview.<br><br>We did not focus on his region", Shown("#rc_collegescoutreport"))

        ' The commissioner has scouted no one.
        g_webUI.Execute("call loadLogin i1=0")
        g_webUI.Execute("call ShowRookieCardItems")
        ' For the commissioner the overall shows 2 stars.
        Assert.Equal(2, CountStars(Shown("#rc_collegeoverall")))
    End Sub

    ''' <summary>
    ''' The quotes in the pattern match only a class of exactly 'star icon', so a class with other
    ''' words, such as 'star half icon', is not counted.
    ''' </summary>
    Private Function CountStars(stars As String) As Integer
        Return Text.RegularExpressions.Regex.Matches(stars, "'star icon'").Count
    End Function

    <Fact>
    Sub RookieStatsListSeasonsNewestFirstWithACareerLine()
        Dim output = RunProgram("", "modal rookiecard playerID=3", "call ShowRookieStats")

        ' The 2020 season's row comes before the 2019 row.
        Assert.True(output.IndexOf("<tr><td>2020</td><td>Kansas</td><td>10</td>") < output.IndexOf("<tr><td>2019</td><td>Kansas</td><td>30</td>"))
        ' Career figures come from the totals: 350 points in 40 games, 130 of 300, 33 of 100, 53 of 70.
        Assert.Contains("<tr><td>CAREER</td><td></td><td>40</td><td>22.5</td><td>8.8</td><td>2.3</td><td>5.3</td><td>3.3</td><td>2.0</td><td>1.0</td><td>0.6</td><td>1.6</td><td>.433</td><td>.330</td><td>.757</td></tr>", output)
    End Sub

    <Fact>
    Sub APlayerWithoutSeasonsHasAnEmptyCareerLine()
        RunProgram("", "modal rookiecard playerID=1")

        ' With no seasons, every average is 0.0 and every percentage is .000.
        Assert.Contains("<tr><td>CAREER</td><td></td><td>0</td><td>0.0</td><td>0.0</td><td>0.0</td><td>0.0</td><td>0.0</td><td>0.0</td><td>0.0</td><td>0.0</td><td>0.0</td><td>.000</td><td>.000</td><td>.000</td></tr>", g_webUI.Execute("call ShowRookieStats"))
    End Sub

    <Fact>
    Sub PreviousAndNextRookieWalkTheCardOrder()
        RunProgram("", "modal rookiecard playerID=3")
        ' The order is Lee (3) in slot 1 and Smith (1) in slot 2, with the card at slot 1.
        SetCardOrder(1, 3, 1)

        ' Going back from slot 1 wraps to slot 2 (Smith, 1).
        g_webUI.Execute("call ShowLastRookie")
        Assert.Equal(1, g_SelectedPID)
        Assert.Contains("<b>SMITH</b>", Shown("#rookiecardheader"))
        ' Going forward from slot 2 finds slot 3 empty and wraps to slot 1 (Lee, 3).
        g_webUI.Execute("call ShowNextRookie")
        Assert.Equal(3, g_SelectedPID)
        Assert.Contains("<b>LEE</b>", Shown("#rookiecardheader"))
        ' The rookie card reports the card order the same way the player card does.
        Assert.Equal("Y", g_webUI.Execute("call ShowRookieCardItems")("cardorder"))
    End Sub
End Class
