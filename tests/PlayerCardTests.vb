''' <summary>
''' Tests for the player card modal. "modal playercard playerID=n" opens a card and draws its
''' header. Calls such as ShowPlayerCardItems, ShowPCGameLogs and ShowPCScouting then fill the
''' card's other sections, and what the program prints includes name = value lines that the
''' assertions search. The navigation test fills CardOrder, CardLocation and UseCardOrder through
''' SetCardOrder, as a list page would. ShowNextPlayer and ShowLastPlayer then move g_SelectedPID
''' through that order and redraw the header.
''' </summary>
Public Class PlayerCardTests
    <Fact>
    Sub APlayerLinkOpensHisCardHeader()
        ' The card opens over the milestones page, and that page's center region stays as it was.
        RunProgram("", "page milestones", "modal playercard playerID=1")

        Dim header = Shown("#playercardheader")
        ' The first name keeps a trailing space inside its paragraph, and the last name is bold.
        Assert.Contains(">JOHN </p>", header)
        Assert.Contains("<b>SMITH</b>", header)
        Assert.Contains("BOSTON BEARS -  #7 - POINT GUARD", header)
        ' The league date is Jan 16, 2022, so 5 days ahead gives Jan 21, 2022.
        Assert.Contains("SPRAINED ANKLE (PROB - 5 DAYS UNTIL JAN 21, 2022)", header)
        Assert.Contains("ROUND 1 - PICK 4", header)
        Assert.Contains("8 YEARS", header)
        Assert.Contains(">24.5<", header)
        Assert.Equal("Harbor League", Shown("center region"))
        ' The last script run is the one that displays the modal, so the header is filled before
        ' the card appears.
        Assert.Equal("vbDisplayPlayerCard()", g_webUI.Scripts.Last())
    End Sub

    <Fact>
    Sub TheHeaderFollowsTheTeamTheDraftAndTheInjury()
        ' With InjuryID 2 the wording changes to OUT and RETURN, in place of PROB and UNTIL.
        RunProgram("UPDATE Players SET InjuryID = 2 WHERE PlayerID = 1", "modal playercard playerID=1")
        Assert.Contains("TORN ACL (OUT - 5 DAYS, RETURN JAN 21, 2022)", Shown("#playercardheader"))

        ' The same modal is reopened for another player without restarting the program. Player 3
        ' has no team, so he shows as a free agent with a black background.
        g_webUI.Execute("modal playercard playerID=3")
        Dim header = Shown("#playercardheader")
        Assert.Contains("FREE AGENT - SMALL FORWARD", header)
        Assert.Contains("UNDRAFTED", header)
        Assert.Contains("ROOKIE", header)
        Assert.Contains("background-color:#000000", header)
    End Sub

    <Fact>
    Sub AnInactivePlayerIsShownUnderTheAffiliate()
        ' Team 3 is added and made team 1's affiliate. Player 4 is made inactive, with his rights
        ' held by team 2.
        RunProgram("INSERT INTO Teams (TeamID, AffilID, CityName, TeamName, LogoPath, PrimeColor, SecondColor) VALUES (3, 0, 'Maine', 'Cubs', 'cubs.png', 2644480, 16777215);
                    UPDATE Teams SET AffilID = 3 WHERE TeamID = 1;
                    UPDATE Players SET Inactive = 1, RightsHeld = 2 WHERE PlayerID = 4", "modal playercard playerID=4")

        Dim header = Shown("#playercardheader")
        ' PrimeColor 2644480 is hex 285A00. It appears as #005A28, with the byte order reversed.
        Assert.Contains("background-color:#005A28", header)
        Assert.Contains("2 YEARS HBL EXP", header)
        ' The header names the team he plays under first, then the team holding his rights.
        Assert.Contains("BOSTON BEARS, RIGHTS HELD BY DENVER -  #23", header)
    End Sub

    <Fact>
    Sub CardItemsFillRatingsContractBestsAndTraitsAndReturnTheChartData()
        ' The chart data is printed as name = value lines.
        Dim output = RunProgram("", "modal playercard playerID=1", "call ShowPlayerCardItems")

        Assert.Contains("fgi = 71", output)
        Assert.Contains("fgj = 82", output)
        Assert.Contains("en = 90", output)
        Assert.Contains("color2 = #8D1A1A", output)
        Assert.Contains("color6 = #CCCCCC", output)
        ' The labels and the scores both start with 0, then one entry for each season from 2019 to
        ' 2021.
        Assert.Contains("xlabels = 0,2019,2020,2021", output)
        Assert.Contains("xscr = 0,80,82,84", output)
        ' Only the third year carries the player option.
        Dim contract = Shown("#contractinfo")
        ' Amounts are written with a dollar sign and a thousands separator.
        Assert.Contains("2021-2022 : </b>$1,500</div>", contract)
        Assert.Contains("2023-2024 : </b>$1,700 (p)</div>", contract)
        ' A year with no contract shows N/A.
        Assert.Contains("2024-2025 : </b>N/A", contract)
        Assert.Contains("Bird Years : </b>3", contract)
        ' An award under another spelling of his name is not his.
        Assert.Contains("All Star Games : </b>2", Shown("#careerbests"))
        Assert.Contains(">Scorer<", Shown("#playertypes"))
        Assert.DoesNotContain("Ball Handler", Shown("#playertypes"))
        Assert.Contains("Consistency</div>Very High", Shown("#personalitytraits"))
        Assert.Contains("Motivation</div>High", Shown("#personalitytraits"))
    End Sub

    <Fact>
    Sub ContractLinesMarkOptionsTendersAndCapHolds()
        ' Player 4 gets OptionType1 = 2 and a second-year salary of 900. Player 3 gets a
        ' first-year salary of 500.
        RunProgram("UPDATE Players SET OptionType1 = 2, ContractYear2 = 900 WHERE PlayerID = 4;
                    UPDATE Players SET ContractYear1 = 500 WHERE PlayerID = 3", "modal playercard playerID=4", "call ShowPlayerCardItems")
        ' Amounts under 1,000 are padded to four digits with a separator, so 800 is written
        ' $0,800. OptionType1 = 2 marks the year with (t).
        Assert.Contains("2021-2022 : </b>$0,800 (t)</div>", Shown("#contractinfo"))
        Assert.Contains("2022-2023 : </b>$0,900</div>", Shown("#contractinfo"))

        g_webUI.Execute("modal playercard playerID=2")
        g_webUI.Execute("call ShowPlayerCardItems")
        ' Player 2's first year carries an RFA tender note.
        Assert.Contains("2021-2022 : </b>$0,900 [RFA tender]</div>", Shown("#contractinfo"))

        g_webUI.Execute("modal playercard playerID=3")
        g_webUI.Execute("call ShowPlayerCardItems")
        ' Player 3's first year carries a BRFA cap hold note.
        Assert.Contains("2021-2022 : </b>$0,500 [BRFA cap hold]</div>", Shown("#contractinfo"))
    End Sub

    <Fact>
    Sub ACurrentSeasonAlreadyStoredIsNotAddedAgain()
        ' This adds a 2021 ratings row for P0001, a season the chart already covers.
        Dim output = RunProgram("INSERT INTO Ratings VALUES ('P0001', 2021, 90, 80, 76, 38, 50, 18, 78, 68)", "modal playercard playerID=1", "call ShowPlayerCardItems")

        ' The vbLf proves that no fifth label follows: the stored 2021 row stands in for the
        ' season's own value, so 84 becomes 90.
        Assert.Contains("xlabels = 0,2019,2020,2021" & vbLf, output)
        Assert.Contains("xscr = 0,80,82,90" & vbLf, output)
    End Sub

    <Fact>
    Sub RatingModeOneScalesTheBarsAndTheEndurance()
        ' In rating mode 1 the bars are ten times larger (71 becomes 710, 84 becomes 840), and the
        ' endurance drops from 90 to 50.
        Dim output = RunProgram("UPDATE League SET RatingMode = 1", "modal playercard playerID=1", "call ShowPlayerCardItems")

        Assert.Contains("fgi = 710", output)
        Assert.Contains("scr = 840", output)
        Assert.Contains("en = 50", output)
    End Sub

    <Fact>
    Sub GameLogsListEachGameWithTheAllStarGameApart()
        Dim output = RunProgram("", "modal playercard playerID=1", "call ShowPCGameLogs")

        ' A game he played in carries a check icon before his line.
        Assert.Contains("<tr><td>Bears</td><td>Jan 15, 2022</td><td>Pikes</td><td><i class='check icon'></i></td><td>36</td><td>9</td><td>18</td><td>3</td><td>7</td><td>4</td><td>5</td><td>1</td><td>4</td><td>5</td>", output)
        ' The All Star Game row names no team and leaves the opponent cell blank.
        Assert.Contains("<tr><td>ALL STAR GAME</td><td>Mar 1, 2022</td><td> </td>", output)
        ' Both results are joined, so the DNP cell may come from either the card opening or the
        ' game log call.
        Assert.Contains("<td>DNP</td>", g_webUI.Execute("modal playercard playerID=4") & g_webUI.Execute("call ShowPCGameLogs"))
    End Sub

    <Fact>
    Sub EachCoachOfTheUsersTeamGivesAnOpinion()
        ' Logging in as user 1 makes the opinions come from that user's team's coaches.
        Dim output = RunProgram("", "call loadLogin i1=1", "modal playercard playerID=3", "call ShowPCScouting")

        Assert.Contains("</div>A smooth wing scorer.<br><br>Needs to add strength.<br><br>", Shown("#scoutingreport"))
        ' Each coach row holds eight grade cells. Each grade is A to D or F, with an optional + or
        ' −.
        Assert.Matches("Head Coach : Lou Park</td>(<td[^>]*>[A-DF][+-]?</td>){8}</tr>", output)
        Assert.Contains("1st Asst. Coach : Sam Reed", output)
        ' Only coaches that exist get a row.
        Assert.DoesNotContain("2nd Asst. Coach", output)
    End Sub

    <Fact>
    Sub TheCommissionerGetsNoOpinionsAndAPlayerWithoutAReportSaysSo()
        RunProgram("", "modal playercard playerID=1")

        Dim table As String = g_webUI.Execute("call ShowPCScouting")
        ' The commissioner gets the table head but an empty body.
        Assert.EndsWith("</tr></thead><tbody></tbody>", table)
        Assert.Contains("No report at this time", Shown("#scoutingreport"))
    End Sub

    <Fact>
    Sub PreviousAndNextWalkTheCardOrderAndWrapAround()
        RunProgram("", "modal playercard playerID=2")
        ' A list page showing Diaz, Jones and Smith, with Jones's card opened.
        SetCardOrder(2, 4, 2, 1)

        ' The order is Diaz, Jones, Smith, and the card starts at slot 2 (Jones, 2). Next moves to
        ' slot 3 (Smith, 1). After that, slot 4 is 0, so it wraps to slot 1 (Diaz, 4).
        g_webUI.Execute("call ShowNextPlayer")
        Assert.Equal(1, g_SelectedPID)
        g_webUI.Execute("call ShowNextPlayer")
        Assert.Equal(4, g_SelectedPID)
        Assert.Contains("<b>DIAZ</b>", Shown("#playercardheader"))
        ' Going back from slot 1 wraps to the last filled slot, 3 (Smith, 1). One more step back
        ' reaches slot 2 (Jones, 2).
        g_webUI.Execute("call ShowLastPlayer")
        Assert.Equal(1, g_SelectedPID)
        Assert.Contains("<b>SMITH</b>", Shown("#playercardheader"))
        g_webUI.Execute("call ShowLastPlayer")
        Assert.Equal(2, g_SelectedPID)
        ' Moving between players redraws through a different script than opening a card.
        Assert.Equal("vbDisplayNewPlayerCard()", g_webUI.Scripts.Last())
        ' While UseCardOrder is set, the items report cardorder = Y.
        Assert.Equal("Y", g_webUI.Execute("call ShowPlayerCardItems")("cardorder"))
    End Sub

    <Fact>
    Sub TheStatsButtonExpandsAndRetracts()
        RunProgram("", "modal playercard playerID=1", "call ShowExpandButton")
        Assert.Contains("id='btnexpandstats'", Shown("#dualbutton"))

        ' Hiding the expand button puts the retract button in the same element.
        g_webUI.Execute("call HideExpandButton")
        Assert.Contains("id='btnretractstats'", Shown("#dualbutton"))
    End Sub
End Class
