' Builds and shows a modal page with a summary card for one player. OnShowFromLink stores the
' requested player ID in the shared g_SelectedPID, so it must run before OnShow. OnShow puts the
' league name (with its logo when that file exists) and today's date in the toolbar, then calls
' ShowPlayerCard and runs the page script that displays it. ShowPlayerCard reads the player, team,
' country, injury and stats lists and assembles one HTML string. It writes that string into the
' #playercardheader element and keeps the card colors in the class fields while it builds.
Imports System.Drawing

Partial Public Class playercard
    Implements ElectricUI.IPageModal
    ''' <summary>
    ''' Reassigned on every ShowPlayerCard call; holds the HTML color used for the card background
    ''' and the start of its gradient.
    ''' </summary>
    Private sColor As String
    ''' <summary>
    ''' Assigned together with sColor as the team's secondary color, or white when the black/white
    ''' pair is used.
    ''' </summary>
    Private sColor2 As String
    Private sColor3 As String
    Private sColor4 As String
    Private sColor5 As String
    Private sColor6 As String

    ''' <summary>
    ''' The dictionary indexer throws KeyNotFoundException if the link carries no "playerID" entry;
    ''' the stored ID is later the key into PlayerList and both stats lists.
    ''' </summary>
    Public Sub OnShowFromLink(webui As ElectricUI.WebUI, activePageHandler As ElectricUI.IPageHandler, queryStringParams As Dictionary(Of String, Object)) Implements ElectricUI.IPageModal.OnShowFromLink
        g_SelectedPID = queryStringParams("playerID")
    End Sub

    Public Sub OnHostPageLoad(webui As ElectricUI.WebUI, activePageHandler As ElectricUI.IPageHandler) Implements ElectricUI.IPageModal.OnHostPageLoad
    End Sub

    Public Sub OnHostPageCloseDown(webui As ElectricUI.WebUI) Implements ElectricUI.IPageModal.OnHostPageCloseDown
    End Sub

    Public Sub OnShow(webui As ElectricUI.WebUI, activePageHandler As ElectricUI.IPageHandler, params As Object) Implements ElectricUI.IPageModal.OnShow
        'Populate Right/Center Items for Toolbar
        Dim sTempName As String = League.GetLeagueName(League.LeagueLoaded)

        ' The logo is shown only when its file is on disk under the logo folder; otherwise the
        ' center region is the plain league name.
        If fileExists(League.GetLogoPath() & League.GetLeagueLogoPath(League.LeagueLoaded)) Then
            webui.setCenterWindowRegion("<img style=vertical-align:middle height=27 src=disk://graphics/logos/" & League.GetLeagueLogoPath(League.LeagueLoaded) & "> " & sTempName)
        Else
            webui.setCenterWindowRegion(sTempName)
        End If

        webui.setRightWindowRegion(GetToday())

        ' The card HTML is written into the page before the script runs, so vbDisplayPlayerCard
        ' works on the freshly built content.
        ShowPlayerCard()

        g_webUI.executeJavaScript("vbDisplayPlayerCard()")
    End Sub

    Public Sub OnClose(webui As ElectricUI.WebUI, activePageHandler As ElectricUI.IPageHandler) Implements ElectricUI.IPageModal.OnClose
    End Sub

#Region "Page Specific Code"
    ''' <summary>
    ''' Derives a display team, colors, logo, photo overlay, injury, experience, draft and position
    ''' texts from the selected player, then concatenates them into a single HTML block of six
    ''' columns and injects it.
    ''' </summary>
    Private Function ShowPlayerCard()
        Dim sHTML As String
        Dim plrSelected As clsPlayer = PlayerList.Item(g_SelectedPID)

        Dim TeamID As Integer
        ' Inactive players on a team ID of 32 or less are shown under that team's AffilID, e.g. an
        ' inactive player on team 5 whose AffilID is 40 gets TeamID 40, which later selects the
        ' DLeagueStatsList branch; a free agent (TeamID 0) marked inactive also takes this branch
        ' and reads entry 0's AffilID.
        If plrSelected.TeamID <= 32 And plrSelected.Inactive = True Then
            TeamID = TeamList.Item(plrSelected.TeamID).AffilID
        Else
            TeamID = plrSelected.TeamID
        End If

        Dim sLeagueLogo As String
        ' Team colors are stored as OLE color integers and converted to HTML strings through
        ' ColorTranslator; this converted value can be a color name rather than a hex code, which
        ' the "Black" check below relies on.
        If TeamID > 0 Then
            sLeagueLogo = "disk://graphics/logos/" & TeamList.Item(TeamID).GetLogoPath()
            sColor = ColorTranslator.ToHtml(ColorTranslator.FromOle(TeamList.Item(TeamID).PrimeColor))
            sColor2 = ColorTranslator.ToHtml(ColorTranslator.FromOle(TeamList.Item(TeamID).SecondColor))
        Else
            ' Without a team, a player with Country above 1 and zero experience of the first kind
            ' gets the country flag as the watermark when its file exists (empty source
            ' otherwise); everyone else gets DDSPB.png, and colors fall back to black on white.
            If ((plrSelected.Country > 1) And (plrSelected.GetExperience(1) = 0)) Then
                If fileExists(My.Application.Info.DirectoryPath & "/app/disk/graphics/flags/" & CountryList.Item(plrSelected.Country).GetCollegeLogo()) Then
                    sLeagueLogo = "disk://graphics/flags/" & CountryList.Item(plrSelected.Country).GetCollegeLogo()
                Else
                    sLeagueLogo = ""
                End If
            Else
                sLeagueLogo = "disk://graphics/logos/DDSPB.png"
            End If
            sColor = "#000000"
            sColor2 = "#FFFFFF"
        End If

        ' When the team's primary color comes back as the name "Black", both colors are reset to
        ' the explicit black/white hex pair.
        If sColor = "Black" Then
            sColor = "#000000"
            sColor2 = "#FFFFFF"
        End If

        Dim sJerseyLogo As String
        Dim sInjury As String
        Dim sDraft As String
        Dim sPos As String
        Dim sTeam As String
        Dim sFlag As String

        ' Substring(0, 4) throws for a photo name shorter than four characters, and VB's Or
        ' evaluates both sides, so GetPhoto must return at least four characters; only generated
        ' ("fac/") or default photos get a jersey overlay.
        If plrSelected.GetPhoto().Substring(0, 4) = "fac/" Or plrSelected.GetPhoto() = "default.png" Then
            If TeamID > 0 Then
                ' The team jersey is used only if a file named like the team logo exists in the
                ' jersey folder; otherwise, and for players with no display team, the FA jersey is
                ' used.
                If fileExists(My.Application.Info.DirectoryPath & "/app/disk/graphics/players/jerseys/" & TeamList.Item(TeamID).GetLogoPath()) Then
                    sJerseyLogo = "disk://graphics/players/jerseys/" & TeamList.Item(TeamID).GetLogoPath()
                Else
                    sJerseyLogo = "disk://graphics/players/jerseys/FA.png"
                End If
            Else
                sJerseyLogo = "disk://graphics/players/jerseys/FA.png"
            End If
        Else
            ' Real photos get an empty jersey source, so the overlay image below has a blank src.
            sJerseyLogo = ""
        End If

        'Get Injury String Info
        If plrSelected.InjuryID > 0 Then
            sInjury = "<div class='ui red mini label' style='margin-left:20px'><i class='user injured white icon'></i>"
            ' Injury codes 2 and below read as probable, higher codes as out, and both show the
            ' day count plus the date GameDate + TimeInjured, e.g. TimeInjured 5 gives the game
            ' date five days ahead; UCase is applied to the whole text including the closing tag.
            If InjuryList.Item(plrSelected.InjuryID).InjuryCode <= 2 Then sInjury &= UCase(InjuryList.Item(plrSelected.InjuryID).GetInjuryName() & " (PROB - " & plrSelected.TimeInjured & " days until " & ConvertDate(League.GameDate + plrSelected.TimeInjured) & ")</div>") Else sInjury &= UCase(InjuryList.Item(plrSelected.InjuryID).GetInjuryName() & " (OUT - " & plrSelected.TimeInjured & " days, return " & ConvertDate(League.GameDate + plrSelected.TimeInjured) & ")</div>")
        Else
            sInjury = ""
        End If

        Dim sJerseyExp As String
        ' Display teams up to 64 use GetExperience(1) and teams above 64 use GetExperience(2).
        ' Within 64, teams up to NumTeams show ROOKIE or "N YEARS". The teams from NumTeams+1 to
        ' 64 append GetSaveName(1) and " EXP", and there zero shows "0 YEARS" instead of ROOKIE.
        ' E.g. NumTeams 30, TeamID 40, experience 3 gives "3 YEARS <save name> EXP"; free agents
        ' (TeamID 0) fall in the first case.
        If TeamID <= 64 Then
            If TeamID <= League.NumTeams Then
                If plrSelected.GetExperience(1) = 0 Then
                    sJerseyExp = "ROOKIE"
                Else
                    sJerseyExp = "" & plrSelected.GetExperience(1) & " YEARS"
                End If
            Else
                If plrSelected.GetExperience(1) = 0 Then
                    sJerseyExp = "0 YEARS" & " " & League.GetSaveName(1) & " EXP"
                Else
                    sJerseyExp = "" & plrSelected.GetExperience(1) & " YEARS" & " " & League.GetSaveName(1) & " EXP"
                End If
            End If
        Else
            If plrSelected.GetExperience(2) = 0 Then
                sJerseyExp = "ROOKIE"
            Else
                sJerseyExp = "" & plrSelected.GetExperience(2) & " YEARS"
            End If
        End If

        'Get Player Draft
        If plrSelected.DraftRound > 0 Then
            ' Any DraftRound above zero is shown with its pick; zero or negative reads UNDRAFTED.
            sDraft = "ROUND " & plrSelected.DraftRound & " - PICK " & plrSelected.DraftPick
        Else
            sDraft = "UNDRAFTED"
        End If

        'Get Jersey # and Position
        If plrSelected.TeamID > 0 Then
            ' Team name and jersey number come from the player's own TeamID, not the derived
            ' display TeamID, so an inactive player shows their own team while colors, logo and
            ' stats follow the affiliate.
            sPos = " #" & plrSelected.JerseyNum & " - " & UCase(ConvertFullPosition(plrSelected.Position))
            sTeam = UCase(TeamList.Item(plrSelected.TeamID).GetCityName() & " " & TeamList.Item(plrSelected.TeamID).GetTeamName())
        Else
            sPos = UCase(ConvertFullPosition(plrSelected.Position))
            sTeam = "FREE AGENT"
        End If

        ' Rights held by another team are appended to the team text after a comma. This applies to
        ' free agents as well.
        If plrSelected.RightsHeld > 0 Then
            ' The rights holder is looked up in TeamList, so RightsHeld must be a valid team key
            ' whenever it is positive.
            sTeam = sTeam & UCase(", Rights Held by " & TeamList.Item(plrSelected.RightsHeld).GetCityName())
        End If

        'Get Flag for Player
        sFlag = GetFlagCode(plrSelected.PlayerID, 1)


        Dim RatingID As Integer = GetRating(plrSelected.PlayerID)
        Dim RatingPot As Integer = GetRatingPot(plrSelected.PlayerID)
        ' Potential is raised to at least the current rating, so the potential stars never show
        ' fewer than the current ones, e.g. current 4 and potential 3 both display as 4.
        If RatingID > RatingPot Then RatingPot = RatingID

        ' Current stars are drawn in white and potential stars in a slightly off-white shade.
        Dim strRating As String = GetPCRatingStarCodeMed(RatingID, "#FFFFFF")
        Dim strRatingPot As String = GetPCRatingStarCodeMed(RatingPot, "#F8F8F8")

        '===========================================================================================================
        '==================================================PLAYER CARD==============================================
        '===========================================================================================================
        sHTML = "<div style='width:1720px; margin-top:-17px; margin-left:-17px; background-color:" & sColor & "; background-image: linear-gradient(to bottom, " & sColor & " , rgba(0,0,0,0.5));'>"
        'Start Row
        sHTML = sHTML & "<div class='ui six column grid' style='height:200px; overflow:hidden; position:relative;'>"

        'Empty Column
        sHTML = sHTML & "<div class='ui column' style='width:3%'>"
        ' The watermark is a large, 20% opaque copy of the league or team logo positioned over the
        ' first column; an empty sLeagueLogo leaves it with no source.
        sHTML = sHTML & "<img style='position:absolute; left:75px; top:-100px; width:400px; height:400px; opacity:0.2' src=" & sLeagueLogo & ">"

        sHTML = sHTML & "</div>"

        'Start Photo Column
        sHTML = sHTML & "<div class='ui column' style='width:12%'>"
        sHTML = sHTML & "<div class='image' style='margin-top:17px'>"
        sHTML = sHTML & "<div class='parent'>"
        sHTML = sHTML & "<div class='imgPhoto'>"
        ' Photo and jersey images sit in the same parent block, the photo first and the jersey
        ' second, both capped at 231 by 169 pixels.
        sHTML = sHTML & "<image src='disk://graphics/players/" & plrSelected.GetPhoto() & "' style='max-width:231px; max-height:169px';>"
        sHTML = sHTML & "</div>"
        sHTML = sHTML & "<div class='imgJersey'>"
        sHTML = sHTML & "<image src='" & sJerseyLogo & "' style='max-width:231px; max-height:169px'>"
        sHTML = sHTML & "</div>"
        sHTML = sHTML & "</div>"
        sHTML = sHTML & "</div>"
        sHTML = sHTML & "</div>"

        'Start Info Column
        sHTML = sHTML & "<div class='ui column' style='width:26%'>"
        sHTML = sHTML & "<p style='font-family:Oswald; font-size:50px; color:#FFFFFF; margin-top:20px'>" & UCase(plrSelected.GetFirstName()) & " </p>"
        ' Last names of up to 13 characters use 50px text; longer names drop to 45px with a
        ' slightly smaller negative margin so they still fit under the first name.
        If plrSelected.GetLastName().Length <= 13 Then
            sHTML = sHTML & "<p style='font-family:Oswald; font-size:50px; color:#FFFFFF; margin-top:-70px'><b>" & UCase(plrSelected.GetLastName()) & "</b></p>"
        Else
            sHTML = sHTML & "<p style='font-family:Oswald; font-size:45px; color:#FFFFFF; margin-top:-67px'><b>" & UCase(plrSelected.GetLastName()) & "</b></p>"
        End If
        ' The header line combines the team text (with any rights note), position and flag markup
        ' next to the small logo.
        sHTML = sHTML & "<div class='ui header' style='margin-top:-60px'><img class='ui image' style='width:25px; height:25px' src=" & sLeagueLogo & "><div class='content' style='font-size:15px; color:#FFFFFF; margin-left:-5px; margin-top:5px'>" & sTeam & " - " & sPos & "&nbsp;&nbsp;" & sFlag & "</div></div>"
        ' The injury label is inserted even when empty; an empty sInjury leaves just the wrapper
        ' div.
        sHTML = sHTML & "<div style='margin-top:-15px;'>" & sInjury & "</div>"
        sHTML = sHTML & "</div>"

        'Start List Column
        sHTML = sHTML & "<div class='ui column' style='width:13%'>"
        sHTML = sHTML & "<div class ='ui tiny list' style='color:white'>"
        sHTML = sHTML & "<div class='item'>"
        sHTML = sHTML & "<div class='header' style='color:white'><i class='ruler white icon'></i>HEIGHT / WEIGHT</div>"
        ' Height comes preformatted from GetDisplayHeight, while weight is appended as a raw
        ' number with LBS.
        sHTML = sHTML & "" & plrSelected.GetDisplayHeight() & " / " & plrSelected.Weight & " LBS"
        sHTML = sHTML & "</div>"
        sHTML = sHTML & "<div class='item'>"
        sHTML = sHTML & "<div class='header' style='color:white'><i class='birthday cake white icon'></i>AGE</div>"
        sHTML = sHTML & "" & plrSelected.Age & " YEARS OLD"
        sHTML = sHTML & "</div>"
        sHTML = sHTML & "<div class='item'>"
        sHTML = sHTML & "<div class='header' style='color:white'><i class='school white icon'></i>FROM</div>"
        sHTML = sHTML & "" & UCase(plrSelected.GetCollege())
        sHTML = sHTML & "</div>"
        sHTML = sHTML & "<div class='item'>"
        sHTML = sHTML & "<div class='header' style='color:white'><i class='hashtag white icon'></i>DRAFT</div>"
        sHTML = sHTML & "" & sDraft
        sHTML = sHTML & "</div>"
        sHTML = sHTML & "<div class='item'>"
        sHTML = sHTML & "<div class='header' style='color:white'><i class='user clock white icon'></i>EXPERIENCE</div>"
        sHTML = sHTML & "" & sJerseyExp
        sHTML = sHTML & "</div>"
        sHTML = sHTML & "</div>"
        sHTML = sHTML & "</div>"

        'Start Ratings Column
        sHTML = sHTML & "<div class='ui column' style='width:11%'>"
        sHTML = sHTML & "<div style='margin-top:40px; color:white'>"
        sHTML = sHTML & "CURRENT RATING<br>"
        sHTML = sHTML & "" & strRating & "<br><br>"
        sHTML = sHTML & "POTENTIAL RATING<br>"
        sHTML = sHTML & "" & strRatingPot
        sHTML = sHTML & "</div>"
        sHTML = sHTML & "</div>"

        'Start Stats Column
        sHTML = sHTML & "<div class='ui column' style='width:35%; margin-top:45px'>"
        ' Display teams up to 32, above 64, or 0 read season averages from CurrentStatsList;
        ' display teams from 33 to 64 read DLeagueStatsList. Both lookups use g_SelectedPID, so
        ' the chosen list must hold an entry for the player.
        If TeamID <= 32 Or TeamID > 64 Then
            sHTML = sHTML & "<div class='ui five column grid'>"
            sHTML = sHTML & "<div class='ui column'>"
            sHTML = sHTML & "<div class='ui small statistic'>"
            sHTML = sHTML & "<div class='value' style='color:#FFFFFF'>"
            ' Each average is formatted with one decimal place, e.g. 12.345 becomes "12.3".
            sHTML = sHTML & "" & Format(CurrentStatsList.Item(g_SelectedPID).PPG, "0.0")
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='label' style='color:#F8F8F8'>"
            sHTML = sHTML & "Points<br />"
            sHTML = sHTML & "Per Game"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='ui column'>"
            sHTML = sHTML & "<div class='ui small statistic'>"
            sHTML = sHTML & "<div class='value' style='color:#FFFFFF'>"
            sHTML = sHTML & "" & Format(CurrentStatsList.Item(g_SelectedPID).APG, "0.0")
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='label' style='color:#F8F8F8'>"
            sHTML = sHTML & "Assists<br />"
            sHTML = sHTML & "Per Game"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='ui column'>"
            sHTML = sHTML & "<div class='ui small statistic'>"
            sHTML = sHTML & "<div class='value' style='color:#FFFFFF'>"
            sHTML = sHTML & "" & Format(CurrentStatsList.Item(g_SelectedPID).RPG, "0.0")
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='label' style='color:#F8F8F8'>"
            sHTML = sHTML & "Rebounds<br />"
            sHTML = sHTML & "Per Game"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='ui column'>"
            sHTML = sHTML & "<div class='ui small statistic'>"
            sHTML = sHTML & "<div class='value' style='color:#FFFFFF'>"
            sHTML = sHTML & "" & Format(CurrentStatsList.Item(g_SelectedPID).BPG, "0.0")
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='label' style='color:#F8F8F8'>"
            sHTML = sHTML & "Blocks<br />"
            sHTML = sHTML & "Per Game"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='ui column'>"
            sHTML = sHTML & "<div class='ui small statistic'>"
            sHTML = sHTML & "<div class='value' style='color:#FFFFFF'>"
            sHTML = sHTML & "" & Format(CurrentStatsList.Item(g_SelectedPID).SPG, "0.0")
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='label' style='color:#F8F8F8'>"
            sHTML = sHTML & "Steals<br />"
            sHTML = sHTML & "Per Game"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
        Else
            ' Same five-statistic layout as the branch above, fed from the second stats list.
            sHTML = sHTML & "<div class='ui five column grid'>"
            sHTML = sHTML & "<div class='ui column'>"
            sHTML = sHTML & "<div class='ui small statistic'>"
            sHTML = sHTML & "<div class='value' style='color:#FFFFFF'>"
            sHTML = sHTML & "" & Format(DLeagueStatsList.Item(g_SelectedPID).PPG, "0.0")
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='label' style='color:#F8F8F8'>"
            sHTML = sHTML & "Points<br />"
            sHTML = sHTML & "Per Game"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='ui column'>"
            sHTML = sHTML & "<div class='ui small statistic'>"
            sHTML = sHTML & "<div class='value' style='color:#FFFFFF'>"
            sHTML = sHTML & "" & Format(DLeagueStatsList.Item(g_SelectedPID).APG, "0.0")
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='label' style='color:#F8F8F8'>"
            sHTML = sHTML & "Assists<br />"
            sHTML = sHTML & "Per Game"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='ui column'>"
            sHTML = sHTML & "<div class='ui small statistic'>"
            sHTML = sHTML & "<div class='value' style='color:#FFFFFF'>"
            sHTML = sHTML & "" & Format(DLeagueStatsList.Item(g_SelectedPID).RPG, "0.0")
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='label' style='color:#F8F8F8'>"
            sHTML = sHTML & "Rebounds<br />"
            sHTML = sHTML & "Per Game"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='ui column'>"
            sHTML = sHTML & "<div class='ui small statistic'>"
            sHTML = sHTML & "<div class='value' style='color:#FFFFFF'>"
            sHTML = sHTML & "" & Format(DLeagueStatsList.Item(g_SelectedPID).BPG, "0.0")
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='label' style='color:#F8F8F8'>"
            sHTML = sHTML & "Blocks<br />"
            sHTML = sHTML & "Per Game"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='ui column'>"
            sHTML = sHTML & "<div class='ui small statistic'>"
            sHTML = sHTML & "<div class='value' style='color:#FFFFFF'>"
            sHTML = sHTML & "" & Format(DLeagueStatsList.Item(g_SelectedPID).SPG, "0.0")
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='label' style='color:#F8F8F8'>"
            sHTML = sHTML & "Steals<br />"
            sHTML = sHTML & "Per Game"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
        End If
        ' Closes the stats column; the next two tags close the grid row and the colored outer
        ' block, and this nesting must match the opening tags above.
        sHTML = sHTML & "</div>"

        'End Row Section
        sHTML = sHTML & "</div>"
        sHTML = sHTML & "</div>"

        ' Only the local variable is cleared; the player entry in PlayerList is unaffected.
        plrSelected = Nothing

        '===========================================================================================================
        '==================================================PLAYER CARD==============================================
        '===========================================================================================================

        g_webUI.html("#playercardheader", "" & sHTML & "", False)
    End Function
#End Region

End Class
