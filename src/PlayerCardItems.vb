' Builds the card for the player selected by g_SelectedPID. It renders five HTML fragments and
' pushes each into its own page region through g_webUI.html. It also collects the numbers for the
' progress bars and charts into a dictionary, which it returns. Team colors are settled first and
' stored in the sColor fields, because later fragments and the trait labels all read sColor.
' Ratings, contract terms and traits come from the in-memory player record, while the All-Star
' count and the season-by-season rating history come from SQL queries on the Awards and Ratings
' tables. Each dictionary key is added once per call, and Dictionary.Add throws on a repeated key,
' so any new entry needs a new name.
Partial Public Class playercard
#Region "Display Individual Player"
    ''' <summary>
    ''' Returns the pData dictionary built along the way. It reads PlayerList, TeamList, League and
    ''' g_SelectedPID. It also overwrites sColor through sColor6, which are not locals, so those
    ''' colors stay set after the call returns. Nothing is cached: every call rebuilds all five
    ''' fragments and runs both database queries again.
    ''' </summary>
    Public Function ShowPlayerCardItems()
        Dim pData As New Dictionary(Of String, Object)
        Dim EnduranceRating As Integer
        Dim HTML As String
        Dim AwardCnt As Integer
        Dim playerAward As Boolean
        ' Slots 1 to 5 hold the text for the five contract seasons; slot 0 is never written.
        Dim ctDisplay() As String = New String(5) {}
        Dim sBirdYears As String
        Dim sExtendEligible As String
        Dim sOptionEligible As String
        ' Slots 1 to 9 hold the band text for each personal trait in display order; slot 0 is
        ' never written.
        Dim Attitudes() As String = New String(9) {}
        Dim Yr As Integer
        Dim i As Integer
        ' These are 1-based working buffers for the rating history. Column n holds the season ID
        ' and the eight ratings of the nth season found. Their fixed bound of 30 caps how many
        ' seasons fit.
        Dim iFirstSeason(30) As Integer
        Dim iSeasonStats(8, 30) As Integer
        Dim iStat As Integer
        Dim iRatingRcd As Integer
        Dim iTeam As Integer
        Dim qResults As List(Of Dictionary(Of String, Object)) = New List(Of Dictionary(Of String, Object))
        Dim qRcd As Dictionary(Of String, Object)
        Dim iRow As Integer

        ' The page receives the UseCardOrder setting as the text flag Y or N rather than as a
        ' Boolean.
        If UseCardOrder = True Then
            pData.Add("cardorder", "Y")
        Else
            pData.Add("cardorder", "N")
        End If

        pData.Add("ratingmode", League.RatingMode)

        ' Every read below goes through this one player record, so g_SelectedPID must already name
        ' a player present in PlayerList.
        With PlayerList.Item(g_SelectedPID)
            ' An inactive player on a team ID of 32 or less takes colors from that team's AffilID
            ' instead of the team itself; everyone else uses TeamID directly. Example: TeamID 5
            ' with Inactive True uses TeamList.Item(5).AffilID, while TeamID 40 always uses team
            ' 40.
            If .TeamID <= 32 And .Inactive = True Then
                iTeam = TeamList.Item(.TeamID).AffilID
            Else
                iTeam = .TeamID
            End If
            ' A team number above zero converts that team's stored OLE colors to HTML strings.
            ' Zero or a negative number means no team, so a black primary and a white secondary
            ' are used instead.
            If iTeam > 0 Then
                ' ColorTranslator.ToHtml can return a color name such as Black or White rather
                ' than a hex string when the color is a named one. That is why the checks below
                ' compare against both spellings.
                sColor = System.Drawing.ColorTranslator.ToHtml(System.Drawing.ColorTranslator.FromOle(TeamList.Item(iTeam).PrimeColor))
                sColor6 = System.Drawing.ColorTranslator.ToHtml(System.Drawing.ColorTranslator.FromOle(TeamList.Item(iTeam).SecondColor))
            Else
                sColor = "#000000"
                sColor6 = "#FFFFFF"
            End If
            ' A primary that comes back named Black forces the black and white pair, and the next
            ' test then replaces that white. Example: a primary of Black with any secondary ends
            ' as sColor #000000 and sColor6 #CCCCCC.
            If sColor = "Black" Then
                sColor = "#000000"
                sColor6 = "#FFFFFF"
            End If
            ' A white secondary, in hex or by name, becomes #CCCCCC. This also catches the #FFFFFF
            ' set above for players with no team, so each white value produced above is replaced
            ' before sColor6 is used.
            If sColor6 = "#FFFFFF" Or sColor6 = "White" Or sColor6 = "white" Then
                sColor6 = "#CCCCCC"
            End If
            ' color carries the primary unchanged. color2 to color5 are LightenColor results of
            ' that same primary at rising factors 0.1, 0.3, 0.5 and 0.7. color6 is the adjusted
            ' secondary.
            pData.Add("color", sColor)
            sColor2 = LightenColor(sColor, 0.1)
            sColor3 = LightenColor(sColor, 0.3)
            sColor4 = LightenColor(sColor, 0.5)
            sColor5 = LightenColor(sColor, 0.7)
            pData.Add("color2", sColor2)
            pData.Add("color3", sColor3)
            pData.Add("color4", sColor4)
            pData.Add("color5", sColor5)
            pData.Add("color6", sColor6)
            ' The ratings panel repeats a pair of blocks five times: a row of three labelled
            ' values, then a three-column grid of empty progress bars. Each bar id is progress
            ' plus the same code used as that rating's pData key below (fgi, fgj, ft, scr and so
            ' on). A rename on one side must be matched on the other to keep bar and value paired.
            HTML = "<div class='ui three small statistics'>"
            HTML += "<div class='statistic'>"
            HTML += "<div class='label' style='display:flex; align-items:left; color:#999999'>"
            HTML += "Inside Shooting"
            HTML += "</div>"
            HTML += "<div class='value' style='display:flex; align-items:left; margin-top:5px'>"
            HTML &= DisplayFGRating(.PlayerID, "I")
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='statistic'>"
            HTML += "<div class='label' style='display:flex; align-items:left; color:#999999'>"
            HTML += "Outside Shooting"
            HTML += "</div>"
            HTML += "<div class='value' style='display:flex; align-items:left; margin-top:5px'>"
            HTML &= DisplayFGRating(.PlayerID, "O")
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='statistic'>"
            HTML += "<div class='label' style='display:flex; align-items:left; color:#999999'>"
            HTML += "Free Throws"
            HTML += "</div>"
            HTML += "<div class='value' style='display:flex; align-items:left; margin-top:5px'>"
            HTML &= .GetFT(3)
            HTML += "</div>"
            HTML += "</div>"
            HTML += "</div>"

            HTML += "<div class='ui three column grid'>"
            ' The first column only gets a negative top margin, while the second and third also
            ' shift 10px left. The same spacing repeats in every bar grid below.
            HTML += "<div class='ui column' style='margin-top:-7px'>"
            HTML += "<div class='ui small indicating progress' style='background-color:white' id='progressfgi'>"
            HTML += "<div class='bar'></div>"
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='ui column' style='margin-left:-10px; margin-top:-7px'>"
            HTML += "<div class='ui small indicating progress' style='background-color:white' id='progressfgj'>"
            HTML += "<div class='bar'></div>"
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='ui column' style='margin-left:-10px; margin-top:-7px'>"
            HTML += "<div class='ui small indicating progress' style='background-color:white' id='progressft'>"
            HTML += "<div class='bar'></div>"
            HTML += "</div>"
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<br>"

            HTML += "<div class='ui three small statistics'>"
            HTML += "<div class='statistic'>"
            HTML += "<div class='label' style='display:flex; align-items:left; color:#999999'>"
            HTML += "Scoring"
            HTML += "</div>"
            HTML += "<div class='value' style='display:flex; align-items:left; margin-top:5px'>"
            HTML &= .GetScoring(3)
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='statistic'>"
            HTML += "<div class='label' style='display:flex; align-items:left; color:#999999'>"
            HTML += "Passing"
            HTML += "</div>"
            HTML += "<div class='value' style='display:flex; align-items:left; margin-top:5px'>"
            HTML &= .GetPassing(3)
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='statistic'>"
            HTML += "<div class='label' style='display:flex; align-items:left; color:#999999'>"
            HTML += "Ball Handling"
            HTML += "</div>"
            HTML += "<div class='value' style='display:flex; align-items:left; margin-top:5px'>"
            HTML &= .GetHandling(3)
            HTML += "</div>"
            HTML += "</div>"
            HTML += "</div>"

            HTML += "<div class='ui three column grid'>"
            HTML += "<div class='ui column' style='margin-top:-7px'>"
            HTML += "<div class='ui small indicating progress' style='background-color:white' id='progressscr'>"
            HTML += "<div class='bar'></div>"
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='ui column' style='margin-left:-10px; margin-top:-7px'>"
            HTML += "<div class='ui small indicating progress' style='background-color:white' id='progresspas'>"
            HTML += "<div class='bar'></div>"
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='ui column' style='margin-left:-10px; margin-top:-7px'>"
            HTML += "<div class='ui small indicating progress' style='background-color:white' id='progresshdl'>"
            HTML += "<div class='bar'></div>"
            HTML += "</div>"
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<br>"

            HTML += "<div class='ui three small statistics'>"
            HTML += "<div class='statistic'>"
            HTML += "<div class='label' style='display:flex; align-items:left; color:#999999'>"
            HTML += "Off. Rebounding"
            HTML += "</div>"
            HTML += "<div class='value' style='display:flex; align-items:left; margin-top:5px'>"
            HTML &= .GetOReb(3)
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='statistic'>"
            HTML += "<div class='label' style='display:flex; align-items:left; color:#999999'>"
            HTML += "Def. Rebounding"
            HTML += "</div>"
            HTML += "<div class='value' style='display:flex; align-items:left; margin-top:5px'>"
            HTML &= .GetDReb(3)
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='statistic'>"
            HTML += "<div class='label' style='display:flex; align-items:left; color:#999999'>"
            HTML += "Drawing Fouls"
            HTML += "</div>"
            HTML += "<div class='value' style='display:flex; align-items:left; margin-top:5px'>"
            HTML &= .GetDrawFoul(3)
            HTML += "</div>"
            HTML += "</div>"
            HTML += "</div>"

            HTML += "<div class='ui three column grid'>"
            HTML += "<div class='ui column' style='margin-top:-7px'>"
            HTML += "<div class='ui small indicating progress' style='background-color:white' id='progressorb'>"
            HTML += "<div class='bar'></div>"
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='ui column' style='margin-left:-10px; margin-top:-7px'>"
            HTML += "<div class='ui small indicating progress' style='background-color:white' id='progressdrb'>"
            HTML += "<div class='bar'></div>"
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='ui column' style='margin-left:-10px; margin-top:-7px'>"
            HTML += "<div class='ui small indicating progress' style='background-color:white' id='progressdrfl'>"
            HTML += "<div class='bar'></div>"
            HTML += "</div>"
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<br>"

            HTML += "<div class='ui three small statistics'>"
            HTML += "<div class='statistic'>"
            HTML += "<div class='label' style='display:flex; align-items:left; color:#999999'>"
            HTML += "Defensive Ability"
            HTML += "</div>"
            HTML += "<div class='value' style='display:flex; align-items:left; margin-top:5px'>"
            HTML &= .GetDefender(3)
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='statistic'>"
            HTML += "<div class='label' style='display:flex; align-items:left; color:#999999'>"
            HTML += "Shot Blocking"
            HTML += "</div>"
            HTML += "<div class='value' style='display:flex; align-items:left; margin-top:5px'>"
            HTML &= .GetBlock(3)
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='statistic'>"
            HTML += "<div class='label' style='display:flex; align-items:left; color:#999999'>"
            HTML += "Stealing"
            HTML += "</div>"
            HTML += "<div class='value' style='display:flex; align-items:left; margin-top:5px'>"
            HTML &= .GetSteal(3)
            HTML += "</div>"
            HTML += "</div>"
            HTML += "</div>"

            HTML += "<div class='ui three column grid'>"
            HTML += "<div class='ui column' style='margin-top:-7px'>"
            HTML += "<div class='ui small indicating progress' style='background-color:white' id='progressdef'>"
            HTML += "<div class='bar'></div>"
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='ui column' style='margin-left:-10px; margin-top:-7px'>"
            HTML += "<div class='ui small indicating progress' style='background-color:white' id='progressblk'>"
            HTML += "<div class='bar'></div>"
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='ui column' style='margin-left:-10px; margin-top:-7px'>"
            HTML += "<div class='ui small indicating progress' style='background-color:white' id='progressstl'>"
            HTML += "<div class='bar'></div>"
            HTML += "</div>"
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<br>"

            HTML += "<div class='ui three small statistics'>"
            HTML += "<div class='statistic'>"
            HTML += "<div class='label' style='display:flex; align-items:left; color:#999999'>"
            HTML += "Discipline"
            HTML += "</div>"
            HTML += "<div class='value' style='display:flex; align-items:left; margin-top:5px'>"
            HTML &= .GetDiscipline(3)
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='statistic'>"
            HTML += "<div class='label' style='display:flex; align-items:left; color:#999999'>"
            HTML += "Court IQ"
            HTML += "</div>"
            HTML += "<div class='value' style='display:flex; align-items:left; margin-top:5px'>"
            HTML &= .GetBballIQ(3)
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='statistic'>"
            HTML += "<div class='label' style='display:flex; align-items:left; color:#999999'>"
            HTML += "Endurance"
            HTML += "</div>"
            HTML += "<div class='value' style='display:flex; align-items:left; margin-top:5px'>"
            If League.RatingMode = 1 Then
                ' Endurance is rescaled here. 97 gives Int(8.5) = 8. Anything below 82 gives 0 or
                ' less and is shown as 1.
                EnduranceRating = Int((.Endurance - 80) / 2)
                If EnduranceRating < 1 Then EnduranceRating = 1
                HTML &= EnduranceRating
            Else
                HTML &= .Endurance
            End If
            HTML += "</div>"
            HTML += "</div>"
            HTML += "</div>"

            HTML += "<div class='ui three column grid'>"
            HTML += "<div class='ui column' style='margin-top:-7px'>"
            HTML += "<div class='ui small indicating progress' style='background-color:white' id='progressdi'>"
            HTML += "<div class='bar'></div>"
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='ui column' style='margin-left:-10px; margin-top:-7px'>"
            HTML += "<div class='ui small indicating progress' style='background-color:white' id='progressiq'>"
            HTML += "<div class='bar'></div>"
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='ui column' style='margin-left:-10px; margin-top:-7px'>"
            HTML += "<div class='ui small indicating progress' style='background-color:white' id='progressen'>"
            HTML += "<div class='bar'></div>"
            HTML += "</div>"
            HTML += "</div>"
            HTML += "</div>"

            ' The ratings fragment is written before pData holds any rating values. The bar values
            ' travel separately in the returned dictionary, keyed by the codes in the progress
            ' ids.
            g_webUI.html("#ratingsarea", HTML, False)

            ' Rating mode 1 multiplies every bar value by ten, so a shown 7 is sent as 70; other
            ' modes send the same numbers the text shows. Example: Endurance 97 shows 8 and sends
            ' 80, and Endurance 70 gives Int(-5), which is raised to 1 and sent as 10.
            If League.RatingMode = 1 Then
                pData.Add("fgi", DisplayFGRating(.PlayerID, "I") * 10)
                pData.Add("fgj", DisplayFGRating(.PlayerID, "O") * 10)
                pData.Add("ft", .GetFT(3) * 10)
                pData.Add("scr", .GetScoring(3) * 10)
                pData.Add("pas", .GetPassing(3) * 10)
                pData.Add("hdl", .GetHandling(3) * 10)
                pData.Add("orb", .GetOReb(3) * 10)
                pData.Add("drb", .GetDReb(3) * 10)
                pData.Add("def", .GetDefender(3) * 10)
                pData.Add("blk", .GetBlock(3) * 10)
                pData.Add("stl", .GetSteal(3) * 10)
                pData.Add("drfl", .GetDrawFoul(3) * 10)
                pData.Add("di", .GetDiscipline(3) * 10)
                pData.Add("iq", .GetBballIQ(3) * 10)
                ' This repeats the endurance rescale used for the text above. Both copies must
                ' keep the same formula, or the bar and the number will disagree.
                EnduranceRating = Int((.Endurance - 80) / 2)
                If EnduranceRating < 1 Then EnduranceRating = 1
                pData.Add("en", EnduranceRating * 10)
            Else
                pData.Add("fgi", DisplayFGRating(.PlayerID, "I"))
                pData.Add("fgj", DisplayFGRating(.PlayerID, "O"))
                pData.Add("ft", .GetFT(3))
                pData.Add("scr", .GetScoring(3))
                pData.Add("pas", .GetPassing(3))
                pData.Add("hdl", .GetHandling(3))
                pData.Add("orb", .GetOReb(3))
                pData.Add("drb", .GetDReb(3))
                pData.Add("def", .GetDefender(3))
                pData.Add("blk", .GetBlock(3))
                pData.Add("stl", .GetSteal(3))
                pData.Add("drfl", .GetDrawFoul(3))
                pData.Add("di", .GetDiscipline(3))
                pData.Add("iq", .GetBballIQ(3))
                pData.Add("en", .Endurance)
            End If

            ' The player-type fragment comes from GetTypeCode, given the primary color, and fills
            ' its own region separately from the ratings markup.
            g_webUI.html("#playertypes", GetTypeCode(.PlayerID, "playercard", sColor), False)

            'Display Contract Details
            For i = 1 To 5
                ' A positive amount with contract years left shows an option marker: code 1 adds
                ' (p), 2 adds (t), 3 adds (x), and any other code adds nothing. Zero or negative
                ' amounts show N/A. Example: 2000000 with option code 2 shows $2,000,000 (t).
                If .GetContractYear(i) > 0 Then
                    ' ContractYearsLeft belongs to the player, not to season i, so all five
                    ' positive slots take the same branch for a given player. With no years left,
                    ' each positive amount is labelled as an RFA tender when IsRFA is set and as a
                    ' BRFA cap hold otherwise.
                    If .ContractYearsLeft > 0 Then
                        ' The 0,000 pattern inserts thousands separators, so 12500000 renders as
                        ' 12,500,000.
                        ctDisplay(i) = "$" & Format(.GetContractYear(i), "0,000")
                        If .GetOptionType(i) = 1 Then
                            ctDisplay(i) = ctDisplay(i) & " (p)"
                        ElseIf .GetOptionType(i) = 2 Then
                            ctDisplay(i) = ctDisplay(i) & " (t)"
                        ElseIf .GetOptionType(i) = 3 Then
                            ctDisplay(i) = ctDisplay(i) & " (x)"
                        End If
                    Else
                        If .IsRFA = True Then
                            ctDisplay(i) = "$" & Format(.GetContractYear(i), "0,000") & " [RFA tender]"
                        Else
                            ctDisplay(i) = "$" & Format(.GetContractYear(i), "0,000") & " [BRFA cap hold]"
                        End If
                    End If
                Else
                    ctDisplay(i) = "N/A"
                End If
            Next i

            ' Bird years are shown only under finance model 0 and for team IDs of 32 or less;
            ' every other case reads N/A.
            If League.FinanceModel = 0 And .TeamID <= 32 Then
                sBirdYears = .BirdYears
            Else
                sBirdYears = "N/A"
            End If
            If .CanBeExtended = True Then
                sExtendEligible = "YES"
            Else
                sExtendEligible = "NO"
            End If
            ' Option eligibility needs a rookie option that is both available and not yet taken;
            ' either condition failing gives NO.
            If .RookieOptionAvailable = True And .RookieOptionTaken = False Then
                sOptionEligible = "YES"
            Else
                sOptionEligible = "NO"
            End If

            HTML = "<div class='ui list'>"
            HTML += "<div class='item'>"
            HTML += "<i class='money check alternate icon'></i>"
            HTML += "<div class='content'>"
            ' Row k covers SeasonID+k-1 to SeasonID+k, so with SeasonID 10 the five rows read
            ' 10-11 through 14-15, matching ctDisplay slots 1 to 5.
            HTML += "<b>" & (League.SeasonID) & "-" & (League.SeasonID + 1) & " : </b>" & ctDisplay(1)
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='item'>"
            HTML += "<i class='money check alternate icon'></i>"
            HTML += "<div class='content'>"
            HTML += "<b>" & (League.SeasonID + 1) & "-" & (League.SeasonID + 2) & " : </b>" & ctDisplay(2)
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='item'>"
            HTML += "<i class='money check alternate icon'></i>"
            HTML += "<div class='content'>"
            HTML += "<b>" & (League.SeasonID + 2) & "-" & (League.SeasonID + 3) & " : </b>" & ctDisplay(3)
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='item'>"
            HTML += "<i class='money check alternate icon'></i>"
            HTML += "<div class='content'>"
            HTML += "<b>" & (League.SeasonID + 3) & "-" & (League.SeasonID + 4) & " : </b>" & ctDisplay(4)
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='item'>"
            HTML += "<i class='money check alternate icon'></i>"
            HTML += "<div class='content'>"
            HTML += "<b>" & (League.SeasonID + 4) & "-" & (League.SeasonID + 5) & " : </b>" & ctDisplay(5)
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='item'>"
            HTML += "<i class='feather alternate icon'></i>"
            HTML += "<div class='content'>"
            HTML += "<b>Bird Years : </b>" & sBirdYears
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='item'>"
            HTML += "<i class='external alternate icon'></i>"
            HTML += "<div class='content'>"
            HTML += "<b>Extension Eligible : </b>" & sExtendEligible
            HTML += "</div>"
            HTML += "</div>"
            HTML += "<div class='item'>"
            HTML += "<i class='thumbs up icon'></i>"
            HTML += "<div class='content'>"
            HTML += "<b>Option Eligible : </b>" & sOptionEligible
            HTML += "</div>"
            HTML += "</div>"
            HTML += "</div>"

            g_webUI.html("#contractinfo", HTML, False)

            'Display Career Bests and Career Awards
            AwardCnt = 0
            ' Single quotes in the unique ID are doubled before the ID goes inside the quoted SQL
            ' literal, so an ID a'b is sent as 'a''b'. The descending season order has no effect
            ' on the count below.
            qResults = g_gameDB.loadDataListSQL("SELECT Season, PlayerName, AwardName FROM Awards Where PlayerID = '" & (Replace(.GetUniqueID, "'", "''") & "'") & " ORDER BY Season Desc")
            For Each qRcd In qResults
                ' A row counts only if its stored PlayerName equals the current first and last
                ' name joined by one space. Rows with any other name are skipped even though their
                ' PlayerID matches.
                playerAward = True
                If qRcd.Item("PlayerName") <> .GetFirstName & " " & .GetLastName Then playerAward = False
                If playerAward = True Then
                    ' Starter and reserve selections are counted together, so every matching row
                    ' of either kind adds one to All Star Games.
                    If qRcd.Item("AwardName") = "All-Star Game Starter" _
                    Or qRcd.Item("AwardName") = "All-Star Game Reserve" Then
                        AwardCnt = AwardCnt + 1
                    End If
                End If
            Next qRcd

            ' The left column shows single-game highs plus double-double and triple-double counts.
            ' The right column shows the All-Star count from the query above, then title and honor
            ' counts from the player record.
            HTML = "<div class='ui two column grid'>"

            HTML = HTML & "<div class='ui column'>"
            HTML = HTML & "<div class='ui bulleted list'>"
            HTML = HTML & "<div class='item'><b>Points : </b>" & .HighPoints & "</div>"
            HTML = HTML & "<div class='item'><b>Assists : </b>" & .HighAssists & "</div>"
            HTML = HTML & "<div class='item'><b>Rebounds : </b>" & .HighRebounds & "</div>"
            HTML = HTML & "<div class='item'><b>Blocks : </b>" & .HighBlocks & "</div>"
            HTML = HTML & "<div class='item'><b>Steals : </b>" & .HighSteals & "</div>"
            HTML = HTML & "<div class='item'><b>Double Doubles : </b>" & .DoubleDoubles & "</div>"
            HTML = HTML & "<div class='item'><b>Triple Doubles : </b>" & .TripleDoubles & "</div>"
            HTML = HTML & "</div>"
            HTML = HTML & "</div>"

            HTML = HTML & "<div class='ui column'>"
            HTML = HTML & "<div class='ui bulleted list'>"
            HTML = HTML & "<div class='item'><b>All Star Games : </b>" & AwardCnt & "</div>"
            HTML = HTML & "<div class='item'><b>Titles Won : </b>" & .TitlesWon & "</div>"
            HTML = HTML & "<div class='item'><b>Player of the Game : </b>" & .PlayerOfGame & "</div>"
            HTML = HTML & "<div class='item'><b>Player of the Week : </b>" & .PlayerOfWeek & "</div>"
            HTML = HTML & "<div class='item'><b>Player of the Month : </b>" & .PlayerOfMonth & "</div>"
            HTML = HTML & "<div class='item'><b>Rookie of the Month : </b>" & .RookieOfMonth & "</div>"
            HTML = HTML & "</div>"
            HTML = HTML & "</div>"
            HTML = HTML & "</div>"

            g_webUI.html("#careerbests", HTML, False)

            'Complete the Rating Grids for Chart
            pData.Add("frpost", .GetLocPaint(1))
            ' These chart values are read with index 1 from the location and preference getters.
            ' They are passed through without the rating-mode scaling applied to the bar values.
            pData.Add("frmidrange", .GetLocMidrange(1))
            pData.Add("frcorner", .GetLocCorner(1))
            pData.Add("fratb", .GetLocATB(1))

            pData.Add("badrivekick", .GetPrefDriveKick(1))
            pData.Add("badriveshot", .GetPrefDriveShot(1))
            pData.Add("bacs", .GetPrefCS(1))
            pData.Add("bapullup", .GetPrefPullUp(1))
            pData.Add("bapostup", .GetPrefPostUp(1))
            pData.Add("bapass", .GetPrefPass(1))

            ' The three attitude values are passed raw for the chart. The text bands below come
            ' from different properties.
            pData.Add("attC", .AttitudeC)
            pData.Add("attT", .AttitudeT)
            pData.Add("attO", .AttitudeO)

            'Display Personal Traits
            If .Loyalty >= 80 Then
                ' Each trait maps to five bands. Loyalty, Consistency, Greed and Play For Winner
                ' cut at 80, 60, 40 and 20. Example: Loyalty 59 reads Average, 60 reads High and
                ' 19 reads Very Low.
                Attitudes(1) = "Very High"
            ElseIf .Loyalty >= 60 Then
                Attitudes(1) = "High"
            ElseIf .Loyalty >= 40 Then
                Attitudes(1) = "Average"
            ElseIf .Loyalty >= 20 Then
                Attitudes(1) = "Low"
            Else
                Attitudes(1) = "Very Low"
            End If
            ' Motivation uses tighter cuts at 95, 90, 80 and 70. So 85 reads Average and 69 reads
            ' Very Low, where the 20-point cuts used by the other traits would call 69 High.
            If .Motivation >= 95 Then
                Attitudes(2) = "Very High"
            ElseIf .Motivation >= 90 Then
                Attitudes(2) = "High"
            ElseIf .Motivation >= 80 Then
                Attitudes(2) = "Average"
            ElseIf .Motivation >= 70 Then
                Attitudes(2) = "Low"
            Else
                Attitudes(2) = "Very Low"
            End If
            If .Consistency >= 80 Then
                Attitudes(3) = "Very High"
            ElseIf .Consistency >= 60 Then
                Attitudes(3) = "High"
            ElseIf .Consistency >= 40 Then
                Attitudes(3) = "Average"
            ElseIf .Consistency >= 20 Then
                Attitudes(3) = "Low"
            Else
                Attitudes(3) = "Very Low"
            End If
            If .Greed >= 80 Then
                Attitudes(4) = "Very High"
            ElseIf .Greed >= 60 Then
                Attitudes(4) = "High"
            ElseIf .Greed >= 40 Then
                Attitudes(4) = "Average"
            ElseIf .Greed >= 20 Then
                Attitudes(4) = "Low"
            Else
                Attitudes(4) = "Very Low"
            End If
            If .PlayForWinner >= 80 Then
                Attitudes(5) = "Very High"
            ElseIf .PlayForWinner >= 60 Then
                Attitudes(5) = "High"
            ElseIf .PlayForWinner >= 40 Then
                Attitudes(5) = "Average"
            ElseIf .PlayForWinner >= 20 Then
                Attitudes(5) = "Low"
            Else
                Attitudes(5) = "Very Low"
            End If
            ' Durability, Work Ethic, Personality and Playing Time use the same 80, 60, 40 and 20
            ' cuts, but each has its own wording for the five bands.
            If .Durability >= 80 Then
                Attitudes(6) = "Very Durable"
            ElseIf .Durability >= 60 Then
                Attitudes(6) = "Tough"
            ElseIf .Durability >= 40 Then
                Attitudes(6) = "Normal"
            ElseIf .Durability >= 20 Then
                Attitudes(6) = "Injury Prone"
            Else
                Attitudes(6) = "Injures Easily"
            End If
            If .WorkEthic >= 80 Then
                Attitudes(7) = "Excellent"
            ElseIf .WorkEthic >= 60 Then
                Attitudes(7) = "Good"
            ElseIf .WorkEthic >= 40 Then
                Attitudes(7) = "Average"
            ElseIf .WorkEthic >= 20 Then
                Attitudes(7) = "Questionable"
            Else
                Attitudes(7) = "Pathetic"
            End If
            If .Personality >= 80 Then
                Attitudes(8) = "Very Likeable"
            ElseIf .Personality >= 60 Then
                Attitudes(8) = "Good Guy"
            ElseIf .Personality >= 40 Then
                Attitudes(8) = "Average"
            ElseIf .Personality >= 20 Then
                Attitudes(8) = "Not Friendly"
            Else
                Attitudes(8) = "Disruptive Force"
            End If
            If .PlayingTime >= 80 Then
                Attitudes(9) = "Expects Starters Minutes"
            ElseIf .PlayingTime >= 60 Then
                Attitudes(9) = "Wants Solid Minutes"
            ElseIf .PlayingTime >= 40 Then
                Attitudes(9) = "Wants To Play"
            ElseIf .PlayingTime >= 20 Then
                Attitudes(9) = "Not Too Concerned"
            Else
                Attitudes(9) = "Doesn't Care"
            End If

            ' Every trait label uses the primary team color with white text at a fixed 130px
            ' width, and its band text follows the label on the same item.
            HTML = "<div class='ui list'>"
            HTML += "<div class='item'>"
            HTML += "<div class='ui horizontal large label' style='background-color:" & sColor & "; color:white; width:130px'>Loyalty</div>"
            HTML += Attitudes(1)
            HTML += "</div>"
            HTML += "<br>"

            HTML += "<div class='item'>"
            HTML += "<div class='ui horizontal large label' style='background-color:" & sColor & "; color:white; width:130px'>Motivation</div>"
            HTML += Attitudes(2)
            HTML += "</div>"
            HTML += "<br>"

            HTML += "<div class='item'>"
            HTML += "<div class='ui horizontal large label' style='background-color:" & sColor & "; color:white; width:130px'>Consistency</div>"
            HTML += Attitudes(3)
            HTML += "</div>"
            HTML += "<br>"

            HTML += "<div class='item'>"
            HTML += "<div class='ui horizontal large label' style='background-color:" & sColor & "; color:white; width:130px'>Greed</div>"
            HTML += Attitudes(4)
            HTML += "</div>"
            HTML += "<br>"

            HTML += "<div class='item'>"
            HTML += "<div class='ui horizontal large label' style='background-color:" & sColor & "; color:white; width:130px'>Play For Winner</div>"
            HTML += Attitudes(5)
            HTML += "</div>"
            HTML += "<br>"

            HTML += "<div class='item'>"
            HTML += "<div class='ui horizontal large label' style='background-color:" & sColor & "; color:white; width:130px'>Durability</div>"
            HTML += Attitudes(6)
            HTML += "</div>"
            HTML += "<br>"

            HTML += "<div class='item'>"
            HTML += "<div class='ui horizontal large label' style='background-color:" & sColor & "; color:white; width:130px'>Work Ethic</div>"
            HTML += Attitudes(7)
            HTML += "</div>"
            HTML += "<br>"

            HTML += "<div class='item'>"
            HTML += "<div class='ui horizontal large label' style='background-color:" & sColor & "; color:white; width:130px'>Personality</div>"
            HTML += Attitudes(8)
            HTML += "</div>"
            HTML += "<br>"

            HTML += "<div class='item'>"
            HTML += "<div class='ui horizontal large label' style='background-color:" & sColor & "; color:white; width:130px'>Playing Time</div>"
            HTML += Attitudes(9)
            HTML += "</div>"
            HTML += "<br>"
            HTML += "</div>"

            g_webUI.html("#personalitytraits", HTML, False)

            'Display Career History
            For Yr = 1 To 30
                ' The buffers are cleared so unused columns read zero. Column 0 is never written,
                ' and the current-season check below relies on that when no Ratings rows exist.
                iFirstSeason(Yr) = 0
                For iStat = 1 To 8
                    iSeasonStats(iStat, Yr) = 0
                Next iStat
            Next Yr
            iRatingRcd = 0
            ' Rows come in ascending SeasonID order, so column n holds the nth oldest stored
            ' season. Each row takes the next column with no bound check, so more than 30 rows
            ' would run past the buffers.
            qResults = g_gameDB.loadDataListSQL("SELECT * FROM Ratings WHERE PlayerID = '" & (Replace(.GetUniqueID, "'", "''") & "'") & " ORDER BY SeasonID")
            If qResults.Count > 0 Then
                For Each qRcd In qResults
                    iRatingRcd += 1
                    iFirstSeason(iRatingRcd) = qRcd.Item("SeasonID")
                    iSeasonStats(1, iRatingRcd) = qRcd.Item("Scoring")
                    iSeasonStats(2, iRatingRcd) = qRcd.Item("Passing")
                    iSeasonStats(3, iRatingRcd) = qRcd.Item("Handling")
                    iSeasonStats(4, iRatingRcd) = qRcd.Item("OReb")
                    iSeasonStats(5, iRatingRcd) = qRcd.Item("DReb")
                    iSeasonStats(6, iRatingRcd) = qRcd.Item("Block")
                    iSeasonStats(7, iRatingRcd) = qRcd.Item("Steal")
                    iSeasonStats(8, iRatingRcd) = qRcd.Item("Defender")
                Next qRcd
            End If
            ' When the newest stored row is not the current season, the player's live ratings are
            ' appended as one more column. Example: stored seasons 3 and 4 with SeasonID 5 give
            ' three columns ending in live values, while stored 3, 4 and 5 keep the stored season
            ' 5. With no rows, iRatingRcd is 0 and iFirstSeason(0) is 0, so the current season
            ' becomes column 1.
            If iFirstSeason(iRatingRcd) <> League.SeasonID Then
                iRatingRcd += 1
                iFirstSeason(iRatingRcd) = League.SeasonID
                iSeasonStats(1, iRatingRcd) = .GetScoring(3)
                iSeasonStats(2, iRatingRcd) = .GetPassing(3)
                iSeasonStats(3, iRatingRcd) = .GetHandling(3)
                iSeasonStats(4, iRatingRcd) = .GetOReb(3)
                iSeasonStats(5, iRatingRcd) = .GetDReb(3)
                iSeasonStats(6, iRatingRcd) = .GetBlock(3)
                iSeasonStats(7, iRatingRcd) = .GetSteal(3)
                iSeasonStats(8, iRatingRcd) = .GetDefender(3)
            End If

            ' The history is copied into one array per rating, so each series can go into pData
            ' under its own key.
            Dim RSeason() As Integer
            Dim RScore() As Integer
            Dim RPass() As Integer
            Dim RHandle As Integer()
            Dim ROrb() As Integer
            Dim RDrb() As Integer
            Dim RBlock() As Integer
            Dim RSteal() As Integer
            Dim RDef() As Integer

            ' ReDim with upper bound n creates n+1 elements, and the copy loop fills only 1 to n.
            ' So every history array starts with a 0 at index 0. Example: two seasons give xlabels
            ' of {0, first season, second season}.
            ReDim RSeason(iRatingRcd)
            ReDim RScore(iRatingRcd)
            ReDim RPass(iRatingRcd)
            ReDim RHandle(iRatingRcd)
            ReDim ROrb(iRatingRcd)
            ReDim RDrb(iRatingRcd)
            ReDim RBlock(iRatingRcd)
            ReDim RSteal(iRatingRcd)
            ReDim RDef(iRatingRcd)

            ' Element iRow of each array is column iRow of the buffers, so all nine arrays stay
            ' aligned season by season.
            For iRow = 1 To iRatingRcd
                RSeason(iRow) = iFirstSeason(iRow)
                RScore(iRow) = iSeasonStats(1, iRow)
                RPass(iRow) = iSeasonStats(2, iRow)
                RHandle(iRow) = iSeasonStats(3, iRow)
                ROrb(iRow) = iSeasonStats(4, iRow)
                RDrb(iRow) = iSeasonStats(5, iRow)
                RBlock(iRow) = iSeasonStats(6, iRow)
                RSteal(iRow) = iSeasonStats(7, iRow)
                RDef(iRow) = iSeasonStats(8, iRow)
            Next iRow

            ' xlabels holds the season IDs, and each other x key holds the matching rating for
            ' every season. All nine share the same length and the same leading zero.
            pData.Add("xlabels", RSeason)
            pData.Add("xscr", RScore)
            pData.Add("xpas", RPass)
            pData.Add("xhdl", RHandle)
            pData.Add("xorb", ROrb)
            pData.Add("xdrb", RDrb)
            pData.Add("xblk", RBlock)
            pData.Add("xstl", RSteal)
            pData.Add("xdef", RDef)
            ' Returning inside the With block exits the function directly, with pData holding
            ' every key added above.
            Return pData
        End With
    End Function

#End Region

End Class
