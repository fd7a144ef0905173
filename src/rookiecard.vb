' Shows a modal "rookie card" for one draft-pool player, whose ID is held in the global
' g_SelectedPID. OnShowFromLink sets that ID from the link's query string, and OnShow fills the
' window title regions. It then writes the card header through ShowRookieCardBasic before calling
' the vbDisplayRookieCard script. ShowRookieCardItems fills the scouting panels and returns chart
' values, which depend on how strongly the user's team scouts the player's region and on the owner
' database's Scouted row. ShowRookieStats returns career table markup, and ShowLastRookie and
' ShowNextRookie step through the global CardOrder array at CardLocation, redrawing only the
' header.
Imports ElectricUI
Imports System.Text

Public Class rookiecard
    Implements IPageModal
    ''' <summary>
    ''' Holds the college of the player most recently drawn; ShowRookieCardBasic and
    ''' ShowRookieCardItems both overwrite it before reading it, so it never carries a value between
    ''' players.
    ''' </summary>
    Dim sCollege As String

    Public Sub OnShowFromLink(webui As WebUI, activePageHandler As IPageHandler, queryStringParams As Dictionary(Of String, Object)) Implements IPageModal.OnShowFromLink
        ' Every builder in this class reads g_SelectedPID, so this picks the card's player; a link
        ' without a "playerID" key makes the Dictionary indexer throw KeyNotFoundException.
        g_SelectedPID = queryStringParams("playerID")
    End Sub

    Public Sub OnHostPageLoad(webui As WebUI, activePageHandler As IPageHandler) Implements IPageModal.OnHostPageLoad
    End Sub

    Public Sub OnHostPageCloseDown(webui As WebUI) Implements IPageModal.OnHostPageCloseDown
    End Sub

    Public Sub OnShow(webui As WebUI, activePageHandler As IPageHandler, params As Object) Implements IPageModal.OnShow
        Dim sLeagueName As String = League.GetLeagueName(League.LeagueLoaded)
        If fileExists(League.GetLogoPath & League.GetLeagueLogoPath(League.LeagueLoaded)) Then
            webui.setCenterWindowRegion("<img style=vertical-align:middle height=27 src=disk://graphics/logos/" + League.GetLeagueLogoPath(League.LeagueLoaded) + "> " + sLeagueName)
        Else
            webui.setCenterWindowRegion(sLeagueName)
        End If
        webui.setRightWindowRegion(GetToday())
        ' The header markup is written into #rookiecardheader first, so it is in place when
        ' vbDisplayRookieCard runs.
        ShowRookieCardBasic()

        g_webUI.executeJavaScript("vbDisplayRookieCard()")
    End Sub

    Public Sub OnClose(webui As WebUI, activePageHandler As IPageHandler) Implements IPageModal.OnClose
    End Sub
    ''' <summary>
    ''' Builds the whole header as one HTML string and replaces #rookiecardheader with it; it has no
    ''' Return, so callers get Nothing. OnShow, ShowLastRookie and ShowNextRookie all call it after
    ''' setting g_SelectedPID.
    ''' </summary>
    Private Function ShowRookieCardBasic()
        Dim sCollegeLogo As String
        Dim sPhotoFilter As String
        Dim sFlagCode As String
        Dim sPosition As String
        Dim sHTML As String
        With PlayerList.Item(g_SelectedPID)
            sCollege = .GetCollege
            ' Picks the faded background logo in three cases. Only the exact spellings "none" and
            ' "None" count as no college: with Country above 1 the country flag is used if its
            ' file exists, otherwise the default DDSPB.png. A college found in CollegeList uses
            ' its logo file or the DDSPB.png fallback. Any other college name falls through to the
            ' country flag, e.g. an unlisted "Westfield" shows the player's country flag.
            If sCollege = "none" Or sCollege = "None" Then
                If .Country > 1 Then
                    If fileExists(My.Application.Info.DirectoryPath + "/app/disk/graphics/flags/" + CountryList.Item(.Country).GetCollegeLogo) Then
                        sCollegeLogo = "disk://graphics/flags/" + CountryList.Item(.Country).GetCollegeLogo
                    Else
                        sCollegeLogo = ""
                    End If
                Else
                    sCollegeLogo = "disk://graphics/logos/DDSPB.png"
                End If
            ElseIf CollegeList.Contains(sCollege) Then
                If fileExists(League.GetLogoPath & "collegelogos/" & CollegeList.Item(sCollege).GetCollegeLogo) Then
                    sCollegeLogo = "disk://graphics/logos/collegelogos/" & CollegeList.Item(sCollege).GetCollegeLogo
                Else
                    sCollegeLogo = "disk://graphics/logos/DDSPB.png"
                End If
            Else
                If fileExists(My.Application.Info.DirectoryPath + "/app/disk/graphics/flags/" + CountryList.Item(.Country).GetCollegeLogo) Then
                    sCollegeLogo = "disk://graphics/flags/" + CountryList.Item(.Country).GetCollegeLogo
                Else
                    sCollegeLogo = ""
                End If
            End If
            ' GetPhoto must be at least four characters, because Substring(0, 4) runs first and
            ' VB's Or evaluates both sides. Photos under "fac/" or the "default.png" placeholder
            ' get the FA.png jersey image stacked over them in the imgJersey div; all others get
            ' an empty overlay src.
            If .GetPhoto.Substring(0, 4) = "fac/" Or .GetPhoto = "default.png" Then
                sPhotoFilter = "disk://graphics/players/jerseys/FA.png"
            Else
                sPhotoFilter = ""
            End If
            ' Both values feed only the subtitle line after "DRAFT POOL -".
            sFlagCode = GetFlagCode(.PlayerID, 1)
            sPosition = UCase(ConvertIndivPosition(.Position))

            ' The outer div uses negative margins and a gray gradient. Inside, a five-column grid
            ' of fixed 200px height with hidden overflow holds columns of 4, 12, 24, 22 and 36
            ' percent, 98 percent in all.
            sHTML = "<div style='width:1720px; margin-top:-17px; margin-left:-17px; background-color:#D8D8D8; background-image: linear-gradient(to bottom, #D8D8D8, rgba(0,0,0,0.5));'>"
            sHTML = sHTML & "<div class='ui five column grid' style='height:200px; overflow:hidden; position:relative;'>"
            sHTML = sHTML & "<div class='ui column' style='width:4%'>"
            ' The logo is absolutely positioned at 400 by 400 with opacity 0.2, so it sits as a
            ' watermark behind the photo and name columns rather than taking room in its narrow
            ' column.
            sHTML = sHTML & "<img style='position:absolute; left:75px; top:-100px; width:400px; height:400px; opacity:0.2' src=" & sCollegeLogo & ">"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='ui column' style='width:12%'>"
            sHTML = sHTML & "<div class='image' style='margin-top:17px'>"
            sHTML = sHTML & "<div class='parent'>"
            sHTML = sHTML & "<div class='imgPhoto'>"
            sHTML = sHTML & "<image src='disk://graphics/players/" & .GetPhoto & "' style='max-width:231px; max-height:169px';>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='imgJersey'>"
            sHTML = sHTML & "<image src='" & sPhotoFilter & "' style='max-width:231px; max-height:169px'>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='ui column' style='width:24%'>"
            sHTML = sHTML & "<p style='font-family:Oswald; font-size:50px; color:#FFFFFF; margin-top:20px'>" & UCase(.GetFirstName) & " </p>"
            ' The -70px top margin pulls the bold last name up under the first name so the two
            ' 50px lines stack tightly.
            sHTML = sHTML & "<p style='font-family:Oswald; font-size:50px; color:#FFFFFF; margin-top:-70px'><b>" & UCase(.GetLastName) & "</b></p>"
            sHTML = sHTML & "<div class='ui header' style='margin-top:-60px'><div class='content' style='font-size:15px; color:#FFFFFF; margin-left:-5px; margin-top:5px'>DRAFT POOL - " & sPosition & "&nbsp;&nbsp;" & sFlagCode & "</div></div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='ui column' style='width:22%; margin-top:30px'>"
            sHTML = sHTML & "<div class ='ui tiny list' style='color:white'>"
            sHTML = sHTML & "<div class='item'>"
            sHTML = sHTML & "<div class='header' style='color:white'><i class='ruler white icon'></i>HEIGHT / WEIGHT</div>"
            sHTML = sHTML & .GetDisplayHeight & " / " & .Weight & " LBS"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='item'>"
            sHTML = sHTML & "<div class='header' style='color:white'><i class='birthday cake white icon'></i>AGE</div>"
            sHTML = sHTML & .Age & " YEARS OLD"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='item'>"
            sHTML = sHTML & "<div class='header' style='color:white'><i class='school white icon'></i>FROM</div>"
            sHTML = sHTML & UCase(.GetCollege)
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='ui column' style='width:36%; margin-top:45px'>"
            sHTML = sHTML & "<div class='ui five column grid'>"
            sHTML = sHTML & "<div class='ui column'>"
            sHTML = sHTML & "<div class='ui small statistic'>"
            sHTML = sHTML & "<div class='value' style='color:#FFFFFF'>"
            ' The five statistics come from CurrentStatsList for the same g_SelectedPID and use
            ' format "0.0", so 12.345 points shows as 12.3.
            sHTML = sHTML & Format(CurrentStatsList.Item(g_SelectedPID).PPG, "0.0")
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
            sHTML = sHTML & Format(CurrentStatsList.Item(g_SelectedPID).APG, "0.0")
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
            sHTML = sHTML & Format(CurrentStatsList.Item(g_SelectedPID).RPG, "0.0")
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
            sHTML = sHTML & Format(CurrentStatsList.Item(g_SelectedPID).BPG, "0.0")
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
            sHTML = sHTML & Format(CurrentStatsList.Item(g_SelectedPID).SPG, "0.0")
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "<div class='label' style='color:#F8F8F8'>"
            sHTML = sHTML & "Steals<br />"
            sHTML = sHTML & "Per Game"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
            sHTML = sHTML & "</div>"
        End With
        ' This closes the outer gradient div opened first; the three closes just before it end the
        ' inner stat grid, the stat column and the main grid.
        sHTML = sHTML & "</div>"

        g_webUI.html("#rookiecardheader", sHTML, False)
    End Function
    ''' <summary>
    ''' Fills the scouting panels on the page directly and returns a dictionary for the caller. It
    ''' always holds the same twelve keys: "cardorder" as Y or N from UseCardOrder, frpie1 to frpie4
    ''' (floor locations), bapie1 to bapie6 (ball actions), and "showpie" as Y or N. Pie values are
    ''' zero whenever showpie is N.
    ''' </summary>
    Public Function ShowRookieCardItems()
        Dim dReturn As New Dictionary(Of String, Object)
        If UseCardOrder = True Then
            dReturn.Add("cardorder", "Y")
        Else
            dReturn.Add("cardorder", "N")
        End If
        Dim sHTML As String
        With PlayerList.Item(g_SelectedPID)
            sCollege = .GetCollege

            ' Focus needs a loaded user whose team ID is above zero; otherwise both flags stay
            ' False. A score of 50 or more from the team's GetScoutRegion gives exact focus, and
            ' 25 to 49 gives region focus only. For example, a score of 30 yields strengths and
            ' weaknesses text but no pie charts.
            Dim bFocusExactCollege As Boolean = False
            Dim bFocusRegionCollege As Boolean = False
            If UserLoaded > 0 Then
                If NonPlayerList.Item(UserLoaded).TeamID > 0 Then
                    ' A player with no college uses region 1 when Country is above 1; with Country
                    ' at 1 or below neither flag is set. A listed college uses its Region, and
                    ' otherwise the college string is tried as a key into CountryList.
                    If sCollege = "none" Or sCollege = "None" Then
                        If .Country > 1 Then
                            If TeamList.Item(NonPlayerList.Item(UserLoaded).TeamID).GetScoutRegion(1) >= 50 Then
                                bFocusExactCollege = True
                            ElseIf TeamList.Item(NonPlayerList.Item(UserLoaded).TeamID).GetScoutRegion(1) >= 25 Then
                                bFocusRegionCollege = True
                            End If
                        End If
                    ElseIf CollegeList.Contains(sCollege) Then
                        If TeamList.Item(NonPlayerList.Item(UserLoaded).TeamID).GetScoutRegion(CollegeList.Item(sCollege).Region) >= 50 Then
                            bFocusExactCollege = True
                        ElseIf TeamList.Item(NonPlayerList.Item(UserLoaded).TeamID).GetScoutRegion(CollegeList.Item(sCollege).Region) >= 25 Then
                            bFocusRegionCollege = True
                        End If
                    ElseIf CountryList.Contains(sCollege) Then
                        If TeamList.Item(NonPlayerList.Item(UserLoaded).TeamID).GetScoutRegion(CountryList.Item(sCollege).Region) >= 50 Then
                            bFocusExactCollege = True
                        ElseIf TeamList.Item(NonPlayerList.Item(UserLoaded).TeamID).GetScoutRegion(CountryList.Item(sCollege).Region) >= 25 Then
                            bFocusRegionCollege = True
                        End If
                    End If
                End If
            Else
                bFocusExactCollege = False
                bFocusRegionCollege = False
            End If

            ' Only exact focus fills the pies with the player's values and places the canvases;
            ' region-only focus gets the same zero values and "did not focus" text as no focus.
            If Not bFocusExactCollege Then
                dReturn.Add("frpie1", 0)
                dReturn.Add("frpie2", 0)
                dReturn.Add("frpie3", 0)
                dReturn.Add("frpie4", 0)
                dReturn.Add("bapie1", 0)
                dReturn.Add("bapie2", 0)
                dReturn.Add("bapie3", 0)
                dReturn.Add("bapie4", 0)
                dReturn.Add("bapie5", 0)
                dReturn.Add("bapie6", 0)
                dReturn.Add("showpie", "N")
                sHTML = "<h2>Floor Range</h2>"
                sHTML = sHTML & "<label>Did not focus enough on this region to get data</label>"
                g_webUI.html("#rc_rangechart", sHTML, False)
                sHTML = "<h2>Ball Actions</h2>"
                sHTML = sHTML & "<label>Did not focus enough on this region to get data</label>"
                g_webUI.html("#rc_actionschart", sHTML, False)
            Else
                dReturn.Add("frpie1", .GetLocPaint(1))
                dReturn.Add("frpie2", .GetLocMidrange(1))
                dReturn.Add("frpie3", .GetLocCorner(1))
                dReturn.Add("frpie4", .GetLocATB(1))
                dReturn.Add("bapie1", .GetPrefDriveKick(1))
                dReturn.Add("bapie2", .GetPrefDriveShot(1))
                dReturn.Add("bapie3", .GetPrefCS(1))
                dReturn.Add("bapie4", .GetPrefPullUp(1))
                dReturn.Add("bapie5", .GetPrefPostUp(1))
                dReturn.Add("bapie6", .GetPrefPass(1))
                dReturn.Add("showpie", "Y")
                sHTML = "<h2>Floor Range</h2>"
                ' The canvas ids rc_collegefloorrange-chart and rc_collegeballactions-chart are
                ' the targets for drawing the returned pie values, so renaming them here breaks
                ' the charts.
                sHTML = sHTML & "<canvas id='rc_collegefloorrange-chart'></canvas>"
                g_webUI.html("#rc_rangechart", sHTML, False)
                sHTML = "<h2>Ball Actions</h2>"
                sHTML = sHTML & "<canvas id='rc_collegeballactions-chart'></canvas>"
                g_webUI.html("#rc_actionschart", sHTML, False)
            End If

            Dim sStrengths As String
            Dim sWeaknesses As String
            Dim dtResults As List(Of Dictionary(Of String, Object))
            dtResults = New List(Of Dictionary(Of String, Object))
            ' Either focus flag loads the strengths and weaknesses texts. This needs at least one
            ' Rookies row for the PlayerID, because indexing row 0 of an empty list throws
            ' ArgumentOutOfRangeException.
            If bFocusExactCollege Or bFocusRegionCollege Then
                dtResults = g_gameDB.loadDataListSQL("SELECT * FROM Rookies WHERE RookieID = " & .PlayerID)
                sStrengths = dtResults(0)("Strengths")
                sWeaknesses = dtResults(0)("Weaknesses")
            Else
                sStrengths = ""
                sWeaknesses = ""
            End If

            Dim bScouted As Boolean
            Dim iPotential As Integer
            If UserLoaded > 0 Then
                ' The Scouted row lives in the per-owner database chosen by the user's
                ' NonPlayerID. OrigPotential is kept only for the unscouted star mapping further
                ' down; the scouted branch replaces it with Potential.
                dtResults = g_ownerDB(NonPlayerList.Item(UserLoaded).NonPlayerID).loadDataListSQL("SELECT * FROM Scouted WHERE PlayerID = " & .PlayerID)
                bScouted = dtResults(0)("Scouted")
                iPotential = dtResults(0)("OrigPotential")
            Else
                bScouted = False
                iPotential = 0
            End If

            Dim sPersonality As String = ""
            Dim sWorkEthic As String = ""
            Dim sOverall As String
            If bScouted Then
                dtResults = g_ownerDB(NonPlayerList.Item(UserLoaded).NonPlayerID).loadDataListSQL("SELECT * FROM Scouted WHERE PlayerID = " & .PlayerID)

                ' Prefixing "" with & turns each column value into a string before it is written
                ' into its panel.
                g_webUI.html("#rc_collegescoring", "" & dtResults(0)("Scoring"), False)
                g_webUI.html("#rc_collegepassing", "" & dtResults(0)("Passing"), False)
                g_webUI.html("#rc_collegehandling", "" & dtResults(0)("Handling"), False)
                g_webUI.html("#rc_collegerebounding", "" & dtResults(0)("Rebounding"), False)
                g_webUI.html("#rc_collegestealing", "" & dtResults(0)("Stealing"), False)
                g_webUI.html("#rc_collegeblocking", "" & dtResults(0)("Blocking"), False)
                g_webUI.html("#rc_collegedefense", "" & dtResults(0)("Defender"), False)

                ' Scouted players map Potential onto ten star levels by descending thresholds. For
                ' example, 2000 fails 2340 and 2140 but passes 1950, giving 8 stars; 0 to 369
                ' gives 2 stars, and only a negative value reaches 1 star.
                iPotential = dtResults(0)("Potential")
                If iPotential >= 2340 Then
                    sOverall = GetRatingStarCode(10)
                ElseIf iPotential >= 2140 Then
                    sOverall = GetRatingStarCode(9)
                ElseIf iPotential >= 1950 Then
                    sOverall = GetRatingStarCode(8)
                ElseIf iPotential >= 1600 Then
                    sOverall = GetRatingStarCode(7)
                ElseIf iPotential >= 1250 Then
                    sOverall = GetRatingStarCode(6)
                ElseIf iPotential >= 930 Then
                    sOverall = GetRatingStarCode(5)
                ElseIf iPotential >= 630 Then
                    sOverall = GetRatingStarCode(4)
                ElseIf iPotential >= 370 Then
                    sOverall = GetRatingStarCode(3)
                ElseIf iPotential >= 0 Then
                    sOverall = GetRatingStarCode(2)
                Else
                    sOverall = GetRatingStarCode(1)
                End If
                g_webUI.html("#rc_collegeoverall", sOverall, False)

                ' The bands at 20, 40, 60 and 80 cover every value, so a scouted player always
                ' gets a non-empty personality sentence; for example 55 falls in the average band.
                If .Personality <= 20 Then
                    sPersonality = "We found " & .GetFirstName & " to have an absolutely terrible attitude and demeanor. He's going to be a player that potentially causes alot of friction in the locker room."
                ElseIf .Personality <= 40 Then
                    sPersonality = "We felt " & .GetFirstName & " has a rough personality. He may or may not be a problem in the locker room but he's not going to be a help, that's for certain."
                ElseIf .Personality <= 60 Then
                    sPersonality = .GetFirstName & " is just an average guy personality wise."
                ElseIf .Personality <= 80 Then
                    sPersonality = "We think " & .GetFirstName & " has a good personality. He was pleasant to talk with and I think he would be a positive influence in a locker room."
                ElseIf .Personality > 80 Then
                    sPersonality = .GetFirstName & " is an outstanding personality. This kid has charisma for days and I think can get along with pretty much anyone."
                End If

                ' The work ethic uses the same five bands, so this sentence is also never empty
                ' once scouted, and the interview fallback below is reached only on the unscouted
                ' path.
                If .WorkEthic <= 20 Then
                    sWorkEthic = "We were not impressed by " & .GetFirstName & "'s work ethic. He just doesn't seem to care that much and we don't think he's ever going to reach his true potential."
                ElseIf .WorkEthic <= 40 Then
                    sWorkEthic = .GetFirstName & " doesn't seem like a guy with a great work ethic. We couldn't find anyone who thinks otherwise and he just looks like he goes through the motions."
                ElseIf .WorkEthic <= 60 Then
                    sWorkEthic = "We would rate " & .GetFirstName & " as having an average work ethic. He didn't wow us or anything but there's plenty of guys who don't put in as much effort as he seems to either."
                ElseIf .WorkEthic <= 80 Then
                    sWorkEthic = .GetFirstName & " has a very good work ethic. All of his coaches loved him and he looks like the kind of kid who is going to work to reach his potential."
                ElseIf .WorkEthic > 80 Then
                    sWorkEthic = "We would love a team full of guys like " & .GetFirstName & " when it comes to work ethic. First to get there, last to leave type kid. He'll put in the time to be the best he can be."
                End If

                ' The scouted branch asks GetTypeCode for the "rookiecard" variant, while the
                ' unscouted branch asks for "rookiecard_none", both with the same color.
                g_webUI.html("#rc_playertypes", GetTypeCode(.PlayerID, "rookiecard", "#F39C12"), False)
            Else
                ' A "?" placeholder shows in each rating panel until the player is scouted.
                g_webUI.html("#rc_collegescoring", "?", False)
                g_webUI.html("#rc_collegepassing", "?", False)
                g_webUI.html("#rc_collegehandling", "?", False)
                g_webUI.html("#rc_collegerebounding", "?", False)
                g_webUI.html("#rc_collegestealing", "?", False)
                g_webUI.html("#rc_collegeblocking", "?", False)
                g_webUI.html("#rc_collegedefense", "?", False)

                sPersonality = ""
                sWorkEthic = ""

                ' Unscouted players turn OrigPotential into only even star counts: 5 or more gives
                ' 10, 4 gives 8, 3 gives 6, 2 gives 4, and anything lower, including the default 0
                ' when no user is loaded, gives 2.
                If iPotential >= 5 Then
                    sOverall = GetRatingStarCode(10)
                ElseIf iPotential >= 4 Then
                    sOverall = GetRatingStarCode(8)
                ElseIf iPotential >= 3 Then
                    sOverall = GetRatingStarCode(6)
                ElseIf iPotential >= 2 Then
                    sOverall = GetRatingStarCode(4)
                Else
                    sOverall = GetRatingStarCode(2)
                End If
                g_webUI.html("#rc_collegeoverall", sOverall, False)

                g_webUI.html("#rc_playertypes", GetTypeCode(.PlayerID, "rookiecard_none", "#F39C12"), False)
            End If

            Dim sScoutingreport As String
            ' The report has two paragraphs. The first is the interview fallback when both
            ' character texts are empty, and otherwise the two sentences joined by a space. The
            ' second is the scouting fallback when both Rookies texts are empty, as they are
            ' without any region focus.
            If sPersonality = "" And sWorkEthic = "" Then
                sScoutingreport = "We don't know much about " & .GetFirstName & "'s personality or work ethic because we did not bring him in for an interview."
            Else
                sScoutingreport = sPersonality & " " & sWorkEthic
            End If

            If sStrengths = "" And sWeaknesses = "" Then
                sScoutingreport = sScoutingreport & "<br><br>We did not focus on his region strongly enough in our scouting to get much of a feel of his strengths and weaknesses."
            Else
                sScoutingreport = sScoutingreport & "<br><br>" & sStrengths & "<br><br>" & sWeaknesses
            End If

            ' The report is inserted as markup, so the <br> separators render as paragraph breaks
            ' inside the label.
            g_webUI.html("#rc_collegescoutreport", "<label>" & sScoutingreport & "</label>", False)
        End With

        Return dReturn
    End Function
    ''' <summary>
    ''' Returns the thead and tbody markup for a stats table, which the caller places into its own
    ''' table element. It has one row per SeasonStats row for the selected player's unique ID,
    ''' newest season first with Key breaking ties, followed by a CAREER row.
    ''' </summary>
    Public Function ShowRookieStats()
        Dim sHTML As New StringBuilder
        Dim dtResults As New List(Of Dictionary(Of String, Object))
        ' The aTotals slots hold career totals and the res slots hold the formatted career cells.
        ' Each total uses the same index as its column, and some slots stay unused.
        Dim aTotals(29) As Integer
        Dim res(29) As String

        sHTML.Append("<thead><tr><th>Season</th><th>Team</th><th>G</th><th>MPG</th><th>PPG</th><th>APG</th><th>RPG</th><th>DRPG</th><th>ORPG</th><th>SPG</th><th>BPG</th><th>TOPG</th><th>FG%</th><th>3P%</th><th>FT%</th></tr></thead>")
        sHTML.Append("<tbody>")

        ' Single quotes in the unique ID are doubled so the value stays inside the SQL string
        ' literal.
        dtResults = g_gameDB.loadDataListSQL("SELECT LeagueID, SeasonID, Team, G, GS, Minutes, MPG, PPG, Points, FGA, FGM, FGPct, FTA, FTM, FTPct, FG3PA, FG3PM, FG3PPCt, APG, Assists, RPG, DRPG, DRebs, ORPG, ORebs, SPG, Steals, BPG, Blocks, TOPG, Turnovers, DQ FROM SeasonStats Where PlayerID = '" & Replace(PlayerList.Item(g_SelectedPID).GetUniqueID, "'", "''") & "' ORDER BY SeasonID Desc, Key Desc")
        For Each itmFound In dtResults
            sHTML.Append("<tr><td>" & itmFound("SeasonID") & "</td><td>" & itmFound("Team") & "</td><td>" & itmFound("G") & "</td><td>" & Format(itmFound("MPG"), "0.0") & "</td><td>" & Format(itmFound("PPG"), "0.0") & "</td><td>" & Format(itmFound("APG"), "0.0") & "</td><td>" & Format(itmFound("RPG"), "0.0") & "</td><td>" & Format(itmFound("DRPG"), "0.0") & "</td><td>" & Format(itmFound("ORPG"), "0.0") & "</td><td>" & Format(itmFound("SPG"), "0.0") & "</td><td>" & Format(itmFound("BPG"), "0.0") & "</td><td>" & Format(itmFound("TOPG"), "0.0") & "</td><td>" & Format(itmFound("FGPct"), ".000") & "</td><td>" & Format(itmFound("FG3PPct"), ".000") & "</td><td>" & Format(itmFound("FTPct"), ".000") & "</td></tr>")
            ' Raw counts are summed here so that the career row can be computed from totals rather
            ' than from the season averages.
            aTotals(2) += itmFound("G")
            aTotals(3) += itmFound("GS")
            aTotals(4) += itmFound("Minutes")
            aTotals(13) += itmFound("Points")
            aTotals(14) += itmFound("FGM")
            aTotals(15) += itmFound("FGA")
            aTotals(17) += itmFound("FTM")
            aTotals(18) += itmFound("FTA")
            aTotals(20) += itmFound("FG3PM")
            aTotals(21) += itmFound("FG3PA")
            aTotals(23) += itmFound("Assists")
            aTotals(24) += itmFound("DRebs")
            aTotals(25) += itmFound("ORebs")
            aTotals(26) += itmFound("Steals")
            aTotals(27) += itmFound("Blocks")
            aTotals(28) += itmFound("Turnovers")
            aTotals(29) += itmFound("DQ")
        Next

        ' Career per-game values divide summed totals by summed games. For example, seasons of 100
        ' points in 10 games and 600 points in 30 games give 700 / 40 = 17.5, not the 15.0 mean of
        ' the season averages. VB's / on integers yields a Double here.
        If aTotals(2) > 0 Then
            res(4) = Format(aTotals(4) / aTotals(2), "0.0")
            res(5) = Format(aTotals(13) / aTotals(2), "0.0")
            res(6) = Format(aTotals(23) / aTotals(2), "0.0")
            ' Total rebounds are defensive plus offensive, since only those two counts are summed.
            res(7) = Format((aTotals(24) + aTotals(25)) / aTotals(2), "0.0")
            res(8) = Format((aTotals(24)) / aTotals(2), "0.0")
            res(9) = Format((aTotals(25)) / aTotals(2), "0.0")
            res(10) = Format((aTotals(26)) / aTotals(2), "0.0")
            res(11) = Format((aTotals(27)) / aTotals(2), "0.0")
            res(12) = Format(aTotals(28) / aTotals(2), "0.0")

            ' Shooting percentages are made over attempted in ".000" format, so 45 of 100 shows
            ' ".450"; zero attempts gives ".000" instead of dividing by zero.
            If aTotals(15) > 0 Then
                res(16) = Format(aTotals(14) / aTotals(15), ".000")
            Else
                res(16) = ".000"
            End If

            If aTotals(18) > 0 Then
                res(19) = Format(aTotals(17) / aTotals(18), ".000")
            Else
                res(19) = ".000"
            End If

            If aTotals(21) > 0 Then
                res(22) = Format(aTotals(20) / aTotals(21), ".000")
            Else
                res(22) = ".000"
            End If
        Else
            ' With no games at all, every cell gets a zero placeholder, since dividing 0 by 0
            ' would otherwise format as NaN.
            res(4) = "0.0"
            res(5) = "0.0"
            res(6) = "0.0"
            res(7) = "0.0"
            res(8) = "0.0"
            res(9) = "0.0"
            res(10) = "0.0"
            res(11) = "0.0"
            res(12) = "0.0"
            res(16) = ".000"
            res(19) = ".000"
            res(22) = ".000"
        End If

        ' The slot order does not follow the columns: FG% is slot 16, 3P% slot 22 and FT% slot 19,
        ' matching the header's FG%, 3P%, FT% order.
        sHTML.Append("<tr><td>CAREER</td><td></td><td>" & aTotals(2) & "</td><td>" & res(4) & "</td><td>" & res(5) & "</td><td>" & res(6) & "</td><td>" & res(7) & "</td><td>" & res(8) & "</td><td>" & res(9) & "</td><td>" & res(10) & "</td><td>" & res(11) & "</td><td>" & res(12) & "</td><td>" & res(16) & "</td><td>" & res(22) & "</td><td>" & res(19) & "</td></tr>")

        sHTML.Append("</tbody>")
        Return sHTML.ToString
    End Function

    ''' <summary>
    ''' Steps back one card in CardOrder, which is read from index 1 up to 1800, and redraws only
    ''' the header. From the first position it wraps to the last filled slot, found as the slot just
    ''' before the first zero entry. For example, with CardOrder(1) to CardOrder(3) filled and
    ''' CardOrder(4) = 0, CardLocation becomes 3. With no zero entry it becomes 1800.
    ''' </summary>
    Function ShowLastRookie()
        If CardLocation > 1 Then
            CardLocation = CardLocation - 1
            g_SelectedPID = CardOrder(CardLocation)
            ShowRookieCardBasic()
            g_webUI.executeJavaScript("vbDisplayRookieCard()")
        Else
            Dim i As Integer
            For i = 1 To 1800
                If CardOrder(i) = 0 Then
                    CardLocation = i - 1
                    ' Setting i to 1800 ends the scan, because Next then raises i to 1801, past
                    ' the loop bound.
                    i = 1800
                ElseIf i = 1800 Then
                    CardLocation = 1800
                End If
            Next
            g_SelectedPID = CardOrder(CardLocation)
            ShowRookieCardBasic()
            g_webUI.executeJavaScript("vbDisplayRookieCard()")
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Steps forward one card, wrapping to 1 either from position 1800 or when the next slot holds
    ''' 0. For example, at position 3 with CardOrder(4) = 0 it returns to the first card. Like
    ''' ShowLastRookie, it redraws only the header and the script, and returns Nothing.
    ''' </summary>
    Function ShowNextRookie()
        If CardLocation = 1800 Then
            CardLocation = 1
            g_SelectedPID = CardOrder(CardLocation)
            ShowRookieCardBasic()
            g_webUI.executeJavaScript("vbDisplayRookieCard()")
        Else
            If CardOrder(CardLocation + 1) > 0 Then
                CardLocation = CardLocation + 1
            Else
                CardLocation = 1
            End If
            g_SelectedPID = CardOrder(CardLocation)
            ShowRookieCardBasic()
            g_webUI.executeJavaScript("vbDisplayRookieCard()")
        End If
        Return Nothing
    End Function
End Class
