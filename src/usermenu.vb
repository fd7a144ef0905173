Option Explicit On
Imports ElectricUI
Imports System
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.Text

''' <summary>
''' Page include for the top user menu. The string fields hold "T" or "F" flags that OnLoadEnd
''' passes to the page script and getLogins reads.
''' </summary>
Public Class usermenu
    Implements ElectricUI.IPageIncludeHandler

    Dim sCommish As String
    Dim sGM As String
    Dim sMP As String
    Dim sMPCommish As String
    Public Sub New()

    End Sub

    Public Sub OnLoadStart(webui As WebUI, queryStringParams As System.Collections.Specialized.NameValueCollection) Implements IPageIncludeHandler.OnLoadStart

    End Sub

    Public Sub JavaScriptContextCreated(webui As WebUI) Implements IPageIncludeHandler.JavaScriptContextCreated

    End Sub

    ''' <summary>
    ''' Rebuilds every part of the menu on each page load: mail, call, logins, permissions, heading,
    ''' alerts and notes.
    ''' </summary>
    Public Sub OnLoadEnd(webui As WebUI, queryStringParams As System.Collections.Specialized.NameValueCollection) Implements IPageIncludeHandler.OnLoadEnd
        Dim sStage As String
        Dim mailread As Integer
        Dim i As Integer
        Dim bCallPresent As Boolean
        Dim list As New List(Of Dictionary(Of String, Object))
        Dim parameters As New List(Of DataAccess.insertParameterSQLite)
        Dim html As String
        Dim sTradeAllow As String
        Dim sFAAllow As String
        Dim sNotes As String
        Dim sSQL As String
        Dim row As Dictionary(Of String, Object)
        Dim iCoachNoteRows As Integer

        sStage = ModGlobals.GetStage()
        webui.html("#stage", sStage & "")

        'Message Popup
        mailread = 0
        ' UserLoaded 0 means the commissioner, who reads the commissioner database. Any positive
        ' id reads that coach's own owner database.
        If UserLoaded > 0 Then
            list = g_ownerDB(NonPlayerList.Item(UserLoaded).NonPlayerID).loadDataListSQL("SELECT * FROM Emails ORDER BY Day DESC")
        Else
            list = g_commishDB.loadDataListSQL("SELECT * FROM Emails ORDER BY Day DESC")
        End If

        For Each row In list
            ' Only mail addressed to the loaded user counts. The commissioner's inbox counts rows
            ' with UserID 0.
            If row("UserID") = UserLoaded Then
                If row("Read") = 0 Then
                    mailread = mailread + 1
                End If
            End If
        Next
        If mailread > 0 Then
            html = "<i class='envelope icon'></i><div class='floating ui mini ddspb-orange circular label' style='margin-right:15px; margin-top:10px'>" & mailread & "</div>"
            webui.html("#mnuEmail", html)
        Else
            html = "<i class='envelope icon'></i></div>"
            webui.html("#mnuEmail", html)
        End If

        'Phone Popup
        bCallPresent = False
        ' Calls are only checked for a coach. The commissioner never sees the call badge.
        If UserLoaded > 0 Then
            list = g_ownerDB(NonPlayerList.Item(UserLoaded).NonPlayerID).loadDataListSQL("SELECT * FROM Calls")
            For Each row In list
                If bCallPresent = False Then
                    ' A call shows only if it has not been taken and is dated for the current
                    ' GameDate. The first match is enough.
                    If row("Taken") = False Then
                        If row("Day") = League.GameDate Then
                            bCallPresent = True
                        End If
                    End If
                End If
            Next
        End If
        If bCallPresent = True Then
            html = "<i class='phone icon'></i><div class='floating ui mini ddspb-orange label' style='margin-right:5px; margin-top:10px'>CALL</div>"
            webui.html("#mnuPhone", html)
        Else
            html = "<i class='phone icon'></i></div>"
            webui.html("#mnuPhone", html)
        End If


        ' The commissioner is treated as a GM for the menu flags. A coach is a GM only when their
        ' team's GMID is their own id.
        If UserLoaded > 0 Then
            sCommish = "F"
            'Is the user a GM? or an assistant? or just a coach ?
            If NonPlayerList.Item(UserLoaded).TeamID > 0 Then

                If TeamList.Item(NonPlayerList.Item(UserLoaded).TeamID).GMID = UserLoaded Then
                    sGM = "T"
                Else
                    sGM = "F"
                End If
            Else
                sGM = "F"
            End If
        Else
            sCommish = "T"
            sGM = "T"
        End If
        ' sMP must be set before getLogins runs below, because getLogins picks which logins to
        ' list from it. Moving the getLogins call above this block would use the value left from
        ' the previous page load.
        If League.IsMPLeague = True Then
            sMP = "T"
        Else
            sMP = "F"
        End If
        If MPCommishLogin = True Then
            sMPCommish = "T"
        Else
            sMPCommish = "F"
        End If

        'Get user login list 
        webui.html("#ddselectlogin", getLogins())
        'need to determine if users are allowed to trade or sign FA's
        sFAAllow = "F"
        If CheckAllowFA() = True Then
            sFAAllow = "T"
        End If
        sTradeAllow = "F"
        If CheckAllowTrades() = True Then
            sTradeAllow = "T"
        End If

        'Send variables back to update status bar and user menu..
        webui.executeJavaScript("_e.include.updateUserMenuStatus('" & UserLoaded & "','" & sCommish & "','" & sGM & "','" & sMP & "','" & sMPCommish & "', '" & sFAAllow & "', '" & sTradeAllow & "')")

        ' Team pages take their city and name from League.TeamLoaded. Any form name not listed
        ' clears the heading.
        If sActiveForm = "Dashboard" Then
            webui.html("#topheading", "<i class='dashboard icon'></i><b>" & TeamList.Item(League.TeamLoaded).GetCityName() & " " & TeamList.Item(League.TeamLoaded).GetTeamName() & " Dashboard</b>")
        ElseIf sActiveForm = "Staff" Then
            webui.html("#topheading", "<i class='clipboard icon'></i><b>" & TeamList.Item(League.TeamLoaded).GetCityName() & " " & TeamList.Item(League.TeamLoaded).GetTeamName() & " Coaching Staff</b>")
        ElseIf sActiveForm = "Roster" Then
            webui.html("#topheading", "<i class='users icon'></i><b>" & TeamList.Item(League.TeamLoaded).GetCityName() & " " & TeamList.Item(League.TeamLoaded).GetTeamName() & " Roster</b>")
        ElseIf sActiveForm = "Stats" Then
            webui.html("#topheading", "<i class='chart bar icon'></i><b>" & TeamList.Item(League.TeamLoaded).GetCityName() & " " & TeamList.Item(League.TeamLoaded).GetTeamName() & " Statistics</b>")
        ElseIf sActiveForm = "Contracts" Then
            webui.html("#topheading", "<i class='money bill icon'></i><b>" & TeamList.Item(League.TeamLoaded).GetCityName() & " " & TeamList.Item(League.TeamLoaded).GetTeamName() & " Contracts</b>")
        ElseIf sActiveForm = "Depth" Then
            webui.html("#topheading", "<i class='sitemap icon'></i><b>" & TeamList.Item(League.TeamLoaded).GetCityName() & " " & TeamList.Item(League.TeamLoaded).GetTeamName() & " Depth Chart & Sub Matrix</b>")
        ElseIf sActiveForm = "Strategy" Then
            webui.html("#topheading", "<i class='chess icon'></i><b>" & TeamList.Item(League.TeamLoaded).GetCityName() & " " & TeamList.Item(League.TeamLoaded).GetTeamName() & " Strategy</b>")
        ElseIf sActiveForm = "Insights" Then
            webui.html("#topheading", "<i class='lightbulb icon'></i><b>" & TeamList.Item(League.TeamLoaded).GetCityName() & " " & TeamList.Item(League.TeamLoaded).GetTeamName() & " Team Insights</b>")
        ElseIf sActiveForm = "TeamSchedule" Then
            webui.html("#topheading", "<i class='calendar icon'></i><b>" & TeamList.Item(League.TeamLoaded).GetCityName() & " " & TeamList.Item(League.TeamLoaded).GetTeamName() & " Schedule</b>")
        ElseIf sActiveForm = "TeamInfo" Then
            webui.html("#topheading", "<i class='info circle icon'></i><b>" & TeamList.Item(League.TeamLoaded).GetCityName() & " " & TeamList.Item(League.TeamLoaded).GetTeamName() & " Information</b>")
        ElseIf sActiveForm = "TeamHistory" Then
            webui.html("#topheading", "<i class='archive icon'></i><b>" & TeamList.Item(League.TeamLoaded).GetCityName() & " " & TeamList.Item(League.TeamLoaded).GetTeamName() & " Team History</b>")
        ElseIf sActiveForm = "Office" Then
            webui.html("#topheading", "<i class='briefcase icon'></i><b>Your Office</b>")
        ElseIf sActiveForm = "CommishOffice" Then
            webui.html("#topheading", "<i class='briefcase icon'></i><b>Commissioners Office</b>")
        ElseIf sActiveForm = "Email" Then
            webui.html("#topheading", "<i class='envelope icon'></i><b>Inbox</b>")
        ElseIf sActiveForm = "KeyDates" Then
            webui.html("#topheading", "<i class='calendar check icon'></i><b>Key Dates</b>")
        ElseIf sActiveForm = "Search" Then
            webui.html("#topheading", "<i class='search icon'></i><b>Player Search</b>")
        ElseIf sActiveForm = "Trade" Then
            webui.html("#topheading", "<i class='sync icon'></i><b>Trade Players</b>")
        ElseIf sActiveForm = "SignFA" Then
            webui.html("#topheading", "<i class='handshake icon'></i><b>Sign Free Agents</b>")
        ElseIf sActiveForm = "Scout" Then
            webui.html("#topheading", "<i class='binoculars icon'></i><b>Future Draft Scouting</b>")
        ElseIf sActiveForm = "LeagueMedia" Then
            webui.html("#topheading", "<i class='newspaper outline icon'></i><b>League Media</b>")
        ElseIf sActiveForm = "Standings" Then
            webui.html("#topheading", "<i class='signal icon'></i><b>League Standings</b>")
        ElseIf sActiveForm = "Finances" Then
            webui.html("#topheading", "<i class='dollar sign icon'></i><b>League Finances</b>")
        ElseIf sActiveForm = "Transactions" Then
            webui.html("#topheading", "<i class='map signs icon'></i><b>League Transactions</b>")
        ElseIf sActiveForm = "LeagueLeaders" Then
            webui.html("#topheading", "<i class='user friends icon'></i><b>League Leaders</b>")
        ElseIf sActiveForm = "Almanac" Then
            webui.html("#topheading", "<i class='archive icon'></i><b>League Almanac</b>")
        ElseIf sActiveForm = "Milestones" Then
            webui.html("#topheading", "<i class='road icon'></i><b>Milestone Tracker</b>")
        ElseIf sActiveForm = "DaySchedule" Then
            webui.html("#topheading", "<i class='basketball ball icon'></i><b>Daily Schedule</b>")
        ElseIf sActiveForm = "Magazine_Draft" Then
            webui.html("#topheading", "<i class='book open icon'></i><b>Draft Guide</b>")
        ElseIf sActiveForm = "Magazine_FA" Then
            webui.html("#topheading", "<i class='book open icon'></i><b>Free Agency Guide</b>")
        ElseIf sActiveForm = "Magazine_Fantasy" Then
            webui.html("#topheading", "<i class='book open icon'></i><b>Fantasy Guide</b>")
        ElseIf sActiveForm = "Magazine_Preview" Then
            webui.html("#topheading", "<i class='book open icon'></i><b>Season Preview Guide</b>")
        ElseIf sActiveForm = "FreeAgency" Then
            webui.html("#topheading", "<i class='handshake icon'></i><b>Free Agency</b>")
        ElseIf sActiveForm = "Options" Then
            webui.html("#topheading", "<i class='cogs icon'></i><b>League Options</b>")
        ElseIf sActiveForm = "Edit Player" Then
            webui.html("#topheading", "<i class='edit icon'></i><b>Edit/Add Players</b>")
        ElseIf sActiveForm = "Edit Coach" Then
            webui.html("#topheading", "<i class='edit icon'></i><b>Edit/Add Coaches</b>")
        ElseIf sActiveForm = "Help" Then
            webui.html("#topheading", "<i class='question circle icon'></i><b>Help</b>")
        ElseIf sActiveForm = "Workouts" Then
            webui.html("#topheading", "<i class='running icon'></i><b>Pre-Draft Workouts</b>")
        ElseIf sActiveForm = "Invites" Then
            webui.html("#topheading", "<i class='sun icon'></i><b>Summer League Invites</b>")
        ElseIf sActiveForm = "TrainingCamp" Then
            webui.html("#topheading", "<i class='dumbbell icon'></i><b>Training Camp</b>")
        ElseIf sActiveForm = "CoachFA" Then
            webui.html("#topheading", "<i class='handshake icon'></i><b>Coach Hiring</b>")
        Else
            webui.html("#topheading", "")
        End If

        i = 0
        i = GetAlertCount()

        If i > 0 Then
            html = "<i class='bell icon'></i><div class='floating ui mini red circular label' style='margin-right:15px; margin-top:10px'>" & i & "</div>"
            webui.html("#mnuAlerts", html)
        Else
            html = "<i class='bell icon'></i></div>"
            webui.html("#mnuAlerts", html)
        End If

        'Get list of alerts
        sStage = GetAlerts()
        ' sStage is reused here to hold the alert markup.
        html = "<div class='description'>" & sStage & "</div>"
        webui.html("#alerttext", html)

        'load the notes textbox
        If UserLoaded > 0 Then
            list = g_ownerDB(NonPlayerList.Item(UserLoaded).NonPlayerID).loadDataListSQL("SELECT * FROM CoachNotes")
            iCoachNoteRows = 0
            For Each row In list
                iCoachNoteRows += 1
            Next
            ' The seeded row matters because loadSaveNotes only runs an UPDATE. With an empty
            ' CoachNotes table that UPDATE would change nothing, so saved notes would be lost.
            If iCoachNoteRows = 0 Then
                parameters = New List(Of DataAccess.insertParameterSQLite)
                parameters.Add(New DataAccess.insertParameterSQLite() With {.name = "@Notes", .value = "No notes"})
                parameters.Add(New DataAccess.insertParameterSQLite() With {.name = "@CoachID", .value = UserLoaded})
                sSQL = "INSERT INTO CoachNotes (Notes, CoachID) VALUES (@Notes, @CoachID)"
                g_ownerDB(NonPlayerList.Item(UserLoaded).NonPlayerID).preparedInsert(sSQL, parameters)
            End If
            sNotes = ""
            ' The notes are re-read so a row inserted just above is included. If there are several
            ' rows, the last one read wins.
            list = g_ownerDB(NonPlayerList.Item(UserLoaded).NonPlayerID).loadDataListSQL("SELECT * FROM CoachNotes")
            For Each row In list
                sNotes = row.Item("Notes")
            Next
            html = "<div class='field'>"
            html = html & "<textarea id='txtNotes'>" & sNotes & "</textarea>"
            html = html & "</div>"
            webui.html("#notesform", html & "")
        End If
    End Sub


    Public Sub CloseDown(webui As WebUI) Implements IPageIncludeHandler.CloseDown

    End Sub

    Private Function getLogins()
        Dim sb As New StringBuilder
        Dim a As Integer
        Dim tempProfile As clsNonPlayer
        Dim image As String
        Dim activeProfile As clsNonPlayer


        ' In a multiplayer league only a commissioner login sees every human profile. Anyone else
        ' sees only their own. Single-player leagues always list the Commissioner and every human.
        If sMP = "T" Then
            If MPCommishLogin = True Then
                sb.Append("<div class='item' data-value='0'>Commissioner</div>")
                ' NonPlayerList is walked from 1 to Count, so it is indexed from 1.
                For a = 1 To NonPlayerList.Count()
                    tempProfile = NonPlayerList.Item(a)
                    If tempProfile.IsHuman = True Then
                        sb.Append("<div class='item' data-value='" & tempProfile.NonPlayerID & "'>" & tempProfile.GetFirstName & " " & tempProfile.GetLastName & "</div>")
                    End If
                    tempProfile = Nothing
                Next
            Else
                activeProfile = NonPlayerList.Item(UserLoaded)
                sb.Append("<div class='item' data-value='" & activeProfile.NonPlayerID & "'>" & activeProfile.GetFirstName & " " & activeProfile.GetLastName & "</div>")
                activeProfile = Nothing
            End If
        Else
            sb.Append("<div class='item' data-value='0'>Commissioner</div>")
            For a = 1 To NonPlayerList.Count()
                tempProfile = NonPlayerList.Item(a)
                If tempProfile.IsHuman = True Then
                    sb.Append("<div class='item' data-value='" & tempProfile.NonPlayerID & "'>" & tempProfile.GetFirstName & " " & tempProfile.GetLastName & "</div>")
                End If
                tempProfile = Nothing
            Next
        End If

        If UserLoaded > 0 Then
            activeProfile = NonPlayerList.Item(UserLoaded)
            If fileExists(League.GetNonPlayerPhotoPath & activeProfile.GetNonPlayerPhoto) = True Then
                image = "disk://graphics/nonplayers/" & activeProfile.GetNonPlayerPhoto
                g_webUI.html("#imguser", "<image class='ui avatar image' src='" & image & "' style='width:48px; height:35px'>")
                ' Photos stored under "fac/" get a clothes layer chosen by CoachStyle. A style of
                ' 0 or less falls back to 1.png. The photo name must be at least four characters
                ' here or Substring throws.
                If activeProfile.GetNonPlayerPhoto.Substring(0, 4) = "fac/" Then
                    If activeProfile.CoachStyle > 0 Then
                        image = NonPlayerList.Item(UserLoaded).CoachStyle & ".png"
                        g_webUI.html("#imgclothes", "<image class='ui avatar image' src='disk://graphics/nonplayers/clothes/" & image & "' style='width:48px; height:35px'>")
                    Else
                        g_webUI.html("#imgclothes", "<image class='ui avatar image' src='disk://graphics/nonplayers/clothes/1.png' style='width:48px; height:35px'>")
                    End If
                Else
                    g_webUI.html("#imgclothes", "<image src=''>")
                End If
            Else
                ' With no photo file on disk, Gender 0 gets default.png and any other value gets
                ' defaultF.png.
                If activeProfile.Gender = 0 Then
                    g_webUI.html("#imguser", "<image class='ui avatar image' src='disk://graphics/nonplayers/default.png' style='width:48px; height:35px'>")
                Else
                    g_webUI.html("#imguser", "<image class='ui avatar image' src='disk://graphics/nonplayers/defaultF.png' style='width:48px; height:35px'>")
                End If
                g_webUI.html("#imgclothes", "<image src=''>")
            End If
            activeProfile = Nothing
        Else
            g_webUI.html("#imguser", "<image class='ui avatar image' src='disk://graphics/nonplayers/default.png' style='width:48px; height:35px'>")
            g_webUI.html("#imgclothes", "<image src=''>")
        End If

        Return sb.ToString
    End Function

    Function loadSaveNotes(webui As WebUI, jsonObj As Object)
        Dim sNotes As String
        Dim sSQL As String
        Dim list As New List(Of Dictionary(Of String, Object))
        Dim parameters As New List(Of DataAccess.insertParameterSQLite)
        Dim eol As String = "&#013;&#010;"

        sNotes = HelperLib.getValueFromJSDataObject(jsonObj, "s1")
        ' Line feeds become the HTML entities for CR LF. When OnLoadEnd writes the text back
        ' inside the textarea markup, the line breaks still show.
        sNotes = sNotes.Replace(vbLf, eol)
        parameters = New List(Of DataAccess.insertParameterSQLite)
        parameters.Add(New DataAccess.insertParameterSQLite() With {.name = "@Notes", .value = sNotes})
        ' There is no WHERE clause, so every row in this owner's CoachNotes table gets the same
        ' text. This relies on OnLoadEnd having inserted at least one row first.
        sSQL = "UPDATE CoachNotes SET Notes = @Notes"
        g_ownerDB(NonPlayerList.Item(UserLoaded).NonPlayerID).preparedInsert(sSQL, parameters)
        Return Nothing
    End Function

    Function loadTrades(webui As WebUI, jsonObj As Object)
        Dim obj As New Dictionary(Of String, Object)

        ' The trade-origin globals are set only when trading is allowed. A refusal leaves them
        ' unchanged and the script only gets "N".
        If CheckAllowTrades() = True Then
            TradeCameFrom = "trades"
            IncomingTrade = False
            obj.Add("allow", "Y")
        Else
            obj.Add("allow", "N")
        End If

        Return obj
    End Function

    Function loadFAs(webui As WebUI, jsonObj As Object)

        webui.GoToPage("html/freeagents.html", True)
        Return Nothing
    End Function

    Function loadOffice(webui As WebUI, jsonObj As Object)
        If UserLoaded > 0 Then
            'Load offices
            If League.IsMPLeague = False Then
                ' Single-player offices always clear the multiplayer commissioner flag.
                MPCommishLogin = False
                If NonPlayerList.Item(UserLoaded).TeamID > 0 Then
                    ' Team ids 1 to 32 map to league 1, 33 to 64 to league 2, and anything higher
                    ' to league 3.
                    If NonPlayerList.Item(UserLoaded).TeamID <= 32 Then
                        League.LeagueLoaded = 1
                    ElseIf NonPlayerList.Item(UserLoaded).TeamID <= 64 Then
                        League.LeagueLoaded = 2
                    Else
                        League.LeagueLoaded = 3
                    End If
                    League.TeamLoaded = NonPlayerList.Item(UserLoaded).TeamID
                Else
                    League.LeagueLoaded = 1
                    League.TeamLoaded = 0
                End If
            Else
                'Which kind of multiplayer league is this?
                If League.GameType = 2 Then
                    'hide commissioner flag in navbar to distingush the league from 21.1 commissioner UI
                ElseIf League.GameType = 3 Then
                    MPCommishLogin = True
                End If
                ' Unlike the single-player branch, a TeamID of 0 or less falls into league 1 here
                ' because it is at most 32.
                If NonPlayerList.Item(UserLoaded).TeamID <= 32 Then
                    League.LeagueLoaded = 1
                ElseIf NonPlayerList.Item(UserLoaded).TeamID <= 64 Then
                    League.LeagueLoaded = 2
                Else
                    League.LeagueLoaded = 3
                End If
                If NonPlayerList.Item(UserLoaded).TeamID > 0 Then
                    League.TeamLoaded = NonPlayerList.Item(UserLoaded).TeamID
                Else
                    League.TeamLoaded = 0
                End If
            End If
            webui.GoToPage("html/office.html", True)
        ElseIf UserLoaded = 0 Then
            MPCommishLogin = True
            League.TeamLoaded = 0
            League.LeagueLoaded = 1
            webui.GoToPage("html/commishoffice.html", True)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns True only when both the role check and the calendar window pass.
    ''' </summary>
    Private Function CheckAllowTrades() As Boolean
        Dim b As Boolean
        Dim x As Boolean
        Dim iTeamID As Integer

        If UserLoaded = 0 Then
            x = True
        Else
            iTeamID = NonPlayerList.Item(UserLoaded).TeamID
            If iTeamID > 0 Then
                ' Both LocalMode branches give True, so only being the team's GM counts. A head
                ' coach, other staff, or a user with no team are always refused.
                If (TeamList.Item(iTeamID).GMID = UserLoaded And League.LocalMode = False) Then
                    x = True
                ElseIf (TeamList.Item(iTeamID).GMID = UserLoaded And League.LocalMode = True) Then
                    x = True
                ElseIf TeamList.Item(iTeamID).GetCoachID(1) > 0 Then
                    If TeamList.Item(iTeamID).GetCoachID(1) = UserLoaded Then
                        x = False
                    Else
                        x = False
                    End If
                Else
                    x = False
                End If
            Else
                x = False
            End If
        End If
        If x = True Then
            ' Trades need the date to be after 0, not 9, and either at most 234 or above 363. The
            ' team id must also be 32 or less, and the commissioner's 0 passes. Example: GameDate
            ' 9 or 240 is refused, 200 or 364 is allowed.
            If League.GameDate > 0 And League.GameDate <> 9 And (League.GameDate <= 234 Or League.GameDate > 363) And iTeamID <= 32 Then
                b = True
            ElseIf League.GameDate = 9 Then
                b = False
            Else
                b = False
            End If
        Else
            b = False
        End If
        Return b
    End Function

    ''' <summary>
    ''' Same role check as CheckAllowTrades, widened for affiliate teams, then limited to the
    ''' free-agent window.
    ''' </summary>
    Private Function CheckAllowFA() As Boolean
        Dim b As Boolean
        Dim x As Boolean
        Dim i As Integer
        Dim iTeamID As Integer
        Dim iAffil As Integer

        If UserLoaded = 0 Then
            x = True
        Else
            iTeamID = NonPlayerList.Item(UserLoaded).TeamID
            If iTeamID > 0 Then
                If (TeamList.Item(iTeamID).GMID = UserLoaded And League.LocalMode = False) Then
                    x = True
                ElseIf (TeamList.Item(iTeamID).GMID = UserLoaded And League.LocalMode = True) Then
                    x = True
                ElseIf TeamList.Item(iTeamID).GetCoachID(1) > 0 Then
                    If TeamList.Item(iTeamID).GetCoachID(1) = UserLoaded Then
                        x = False
                    Else
                        x = False
                    End If
                Else
                    x = False
                End If
            Else
                x = False
            End If
        End If
        'Is user a GM of a DL team?  If so allow to find FA's
        If iTeamID > 32 And iTeamID <= 64 Then
            iAffil = 0
            For i = 1 To League.NumTeams
                If TeamList.Item(i).AffilID = iTeamID Then
                    iAffil = i
                End If
            Next
            If iAffil > 0 Then
                If TeamList.Item(iAffil).ManageDLRoster = True Then
                    x = True
                End If
            End If
        End If

        If x = True Then
            ' The free-agent window is GameDate 120 to 297 inclusive. Outside it b stays at its
            ' default False.
            If League.GameDate >= 120 And League.GameDate <= 297 Then
                b = True
            End If
        Else
            b = False
        End If
        Return b
    End Function

    Function loadLogin(webui As WebUI, jsonObj As Object)

        ' The next page is opened with an empty back stack, so Back cannot return to the previous
        ' user's pages.
        EmptyBackStack = True
        Dim i1 As Integer = HelperLib.getValueFromJSDataObject(jsonObj, "i1") 'profileid

        ' Profile id 0 is the Commissioner entry that getLogins emits. LastUser keeps the coach
        ' being left so it can be returned to.
        If i1 = 0 Then
            LastUser = UserLoaded
            UserLoaded = 0
            webui.GoToPage("html/commishoffice.html", True)
        Else
            UserLoaded = i1
            ' Users with a team land on that team's dashboard. Users without one go to their
            ' office with no team loaded.
            If NonPlayerList.Item(UserLoaded).TeamID > 0 Then 'team user
                League.TeamLoaded = NonPlayerList.Item(UserLoaded).TeamID
                webui.GoToPage("html/dashboard.html", True)
            Else 'non-GM
                League.TeamLoaded = 0
                webui.GoToPage("html/office.html", True)
            End If
        End If

        Return Nothing
    End Function

End Class
