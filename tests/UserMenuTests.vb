''' <summary>
''' Tests for the user menu, the logins and the top-level navigation calls. Each test starts through
''' RunProgram, where user 0 is the commissioner, and switches users with "call loadLogin i1=n". A
''' test then checks menu elements through Shown and the updateUserMenuStatus script through
''' g_webUI.Scripts, or checks globals such as UserLoaded, MPCommishLogin and League.TeamLoaded.
''' Changing GameDate or the league's multiplayer settings through SQL decides the stage and some of
''' the menu flags.
''' </summary>
Public Class UserMenuTests
    <Fact>
    Sub EveryPageShowsTheUserMenu()
        RunProgram("", "page dates")

        ' At the default game date the stage is Regular Season.
        Assert.Equal("Regular Season", Shown("#stage"))
        ' The commissioner's unread mail, not a coach's.
        Assert.Contains(">1</div>", Shown("#mnuEmail"))
        ' The commissioner gets no call marker on the phone.
        Assert.DoesNotContain("CALL", Shown("#mnuPhone"))
        ' The login list puts the commissioner at value 0, then each coach by user id.
        Assert.Equal("<div class='item' data-value='0'>Commissioner</div><div class='item' data-value='1'>Sam Reed</div><div class='item' data-value='2'>Pat Gray</div>", Shown("#ddselectlogin"))
        Assert.Contains("nonplayers/default.png", Shown("#imguser"))
        ' The first argument is the user id, followed by six T/F flags.
        Assert.Contains("_e.include.updateUserMenuStatus('0','T','T','F','T', 'T', 'T')", g_webUI.Scripts)
        Assert.Contains("Key Dates", Shown("#topheading"))
        Assert.Contains(">1</div>", Shown("#mnuAlerts"))
        Assert.Contains("John Smith - Sprained Ankle (5 days)", Shown("#alerttext"))
        ' The commissioner gets no notes form at all.
        Assert.False(g_webUI.Elements.ContainsKey("#notesform"))
    End Sub

    <Fact>
    Sub ACoachSeesHisOwnMailCallsAndNotes()
        ' After the login, the next page draws its menu for coach 1.
        RunProgram("", "call loadLogin i1=1", "page milestones")

        Assert.Contains(">2</div>", Shown("#mnuEmail"))
        Assert.Contains("CALL", Shown("#mnuPhone"))
        ' For a coach the first flag becomes F.
        Assert.Contains("_e.include.updateUserMenuStatus('1','F','T','F','T', 'T', 'T')", g_webUI.Scripts)
        Assert.Equal("<div class='field'><textarea id='txtNotes'>No notes</textarea></div>", Shown("#notesform"))

        ' A coach without a team: no alerts, no rights, and her default photo.
        g_webUI.Execute("call loadLogin i1=2")
        g_webUI.Execute("page dates")
        ' With no alerts, the alerts menu holds only its bell icon.
        Assert.Equal("<i class='bell icon'></i></div>", Shown("#mnuAlerts"))
        ' A coach without a team gets F in the second flag and in the last two flags.
        Assert.Contains("_e.include.updateUserMenuStatus('2','F','F','F','T', 'F', 'F')", g_webUI.Scripts)
        Assert.Contains("nonplayers/defaultF.png", Shown("#imguser"))
        ' Her saved notes fill the form.
        Assert.Contains("Call the Bears about a job.", Shown("#notesform"))
    End Sub

    <Fact>
    Sub TheStageAndTheSigningWindowFollowTheGameDate()
        ' GameDate 300 gives Playoffs and turns the last two flags to F.
        RunProgram("UPDATE League SET GameDate = 300", "page dates")
        Assert.Equal("Playoffs", Shown("#stage"))
        Assert.Contains("_e.include.updateUserMenuStatus('0','T','T','F','T', 'F', 'F')", g_webUI.Scripts)

        RunProgram("UPDATE League SET GameDate = 50", "page dates")
        ' GameDate 50 gives Offseason, with only the sixth flag set to F.
        Assert.Equal("Offseason", Shown("#stage"))
        Assert.Contains("_e.include.updateUserMenuStatus('0','T','T','F','T', 'F', 'T')", g_webUI.Scripts)
    End Sub

    <Fact>
    Sub ACoachSavesHisNotes()
        ' The notes are saved on one page, and a different page is drawn to show that they are
        ' reloaded.
        RunProgram("", "call loadLogin i1=1", "page dates", "call loadSaveNotes s1=Trade for a center", "page milestones")

        Assert.Equal("<div class='field'><textarea id='txtNotes'>Trade for a center</textarea></div>", Shown("#notesform"))
    End Sub

    <Fact>
    Sub TradesAreAllowedToTheGMInTheTradeWindow()
        ' At the default date the commissioner may trade.
        Dim output = RunProgram("", "page dates", "call loadTrades")
        Assert.Contains("allow = Y", output)
        ' The call records where the trade screen was opened from.
        Assert.Equal("trades", TradeCameFrom)

        ' Each later run is a new start. GameDate 240 or 9 closes the trade window, and a coach
        ' with no team may not trade.
        Assert.Contains("allow = N", RunProgram("UPDATE League SET GameDate = 240", "call loadTrades"))
        Assert.Contains("allow = N", RunProgram("UPDATE League SET GameDate = 9", "call loadTrades"))
        Assert.Contains("allow = N", RunProgram("", "call loadLogin i1=2", "call loadTrades"))
    End Sub

    <Fact>
    Sub FreeAgentsOpenTheirPage()
        Assert.Contains("html/freeagents.html", RunProgram("", "page dates", "call loadFAs"))
    End Sub

    <Fact>
    Sub TheOfficeIsTheUsersOwn()
        ' The commissioner's office sets MPCommishLogin.
        Assert.Contains("html/commishoffice.html", RunProgram("", "call loadOffice"))
        Assert.True(MPCommishLogin)

        ' LeagueLoaded starts at 2 in this run, and opening the office leaves it at 1.
        Dim output = RunProgram("UPDATE League SET LeagueLoaded = 2, TeamLoaded = 0", "call loadLogin i1=1", "call loadOffice")
        Assert.Contains("html/office.html", output)
        Assert.Equal(1, League.LeagueLoaded)
        Assert.False(MPCommishLogin)
    End Sub

    <Fact>
    Sub AMultiplayerLeagueStartsWithTheCommissionerLoggedIn()
        RunProgram("UPDATE League SET IsMPLeague = 1, GameType = 3", "page dates")
        Assert.Equal("<div class='item' data-value='0'>Commissioner</div><div class='item' data-value='1'>Sam Reed</div><div class='item' data-value='2'>Pat Gray</div>", Shown("#ddselectlogin"))
        ' In a multiplayer league the third flag becomes T.
        Assert.Contains("_e.include.updateUserMenuStatus('0','T','T','T','T', 'T', 'T')", g_webUI.Scripts)

        g_webUI.Execute("call loadLogin i1=1")
        g_webUI.Execute("call loadOffice")
        Assert.True(MPCommishLogin)
        ' Here coach 1's office still counts as a commissioner login, and his team is loaded.
        Assert.Equal(1, League.TeamLoaded)

        ' With GameType 2, coach 2's office loads the league but no team.
        RunProgram("UPDATE League SET IsMPLeague = 1, GameType = 2", "call loadLogin i1=2", "call loadOffice")
        Assert.Equal(1, League.LeagueLoaded)
        Assert.Equal(0, League.TeamLoaded)
    End Sub

    <Fact>
    Sub LoginSwitchesTheUserAndHisTeam()
        ' A coach with a team lands on the dashboard.
        Assert.Contains("html/dashboard.html", RunProgram("", "call loadLogin i1=1"))
        Assert.Equal(1, UserLoaded)

        ' A coach without a team lands on the office, and no team is loaded.
        Assert.Contains("html/office.html", RunProgram("", "call loadLogin i1=2"))
        Assert.Equal(0, League.TeamLoaded)

        ' Going back to the commissioner records coach 2 as the last user and empties the back
        ' stack.
        Dim output = RunProgram("", "call loadLogin i1=2", "call loadLogin i1=0")
        Assert.Contains("html/commishoffice.html", output)
        Assert.Equal(0, UserLoaded)
        Assert.Equal(2, LastUser)
        Assert.True(EmptyBackStack)
    End Sub
End Class
