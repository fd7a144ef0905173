' Renders parts of a player card for the player whose ID is in g_SelectedPID: a game-log table, a
' coach scouting table with a randomized letter grade per skill, and the button that toggles the
' expanded stats view. The table methods return thead and tbody HTML as strings for the caller to
' place. ShowPCScouting also writes the text report straight into #scoutingreport through g_webUI.
' ShowLastPlayer and ShowNextPlayer move CardLocation through the shared CardOrder list, wrapping
' at either end, then set g_SelectedPID, call ShowPlayerCard and run vbDisplayNewPlayerCard in the
' page. ConvertScout maps a numeric rating to the letter grade used by the scouting table.
Partial Public Class playercard


    ''' <summary>
    ''' Builds the thead and tbody of the game-log table for the selected player and returns them as
    ''' one string. There is no table wrapper, so the result is meant to go inside an existing table
    ''' element. With no As clause the function returns Object.
    ''' </summary>
    Public Function ShowPCGameLogs()
        'shows recent game stats

        Dim sSB As New System.Text.StringBuilder
        Dim i As Integer
        Dim sStarter As String
        ' Holds either the text DNP or the minutes number converted implicitly to a string, so a
        ' zero-minute game never shows 0 in the MIN column.
        Dim sMins As String

        'Headers
        sSB.Append("<thead><tr><th>Team</th><th>Date</th><th>Opponent</th><th>Start</th><th>MIN</th><th>FGM</th><th>FGA</th><th>3PM</th><th>3PA</th><th>FTM</th><th>FTA</th><th>ORB</th><th>DRB</th><th>REB</th><th>AST</th><th>PF</th><th>STL</th><th>TOV</th><th>BLK</th><th>PTS</th><th>+/-</th></tr></thead>")
        sSB.Append("<tbody>")

        'game logs
        With PlayerList.Item(g_SelectedPID)
            ' Walks the stats list from index 1 to Count, one row per game, in list order. The
            ' branch below tests the player's own TeamID: 64 or lower takes the pro format with
            ' team names, and anything higher takes the college format with city names. The whole
            ' log therefore follows the team the player is on now, not the team of each game.
            For i = 1 To .clsGameStatsList.Count()

                'check icon if started, blank if came off bench
                If .clsGameStatsList.Item(i).Starter Then
                    ' Started games get a check icon, and bench games get a single space so the
                    ' cell still renders.
                    sStarter = "<i class='check icon'></i>"
                Else
                    sStarter = " " 'subbed in
                End If

                'if zero minutes show DNP
                If .clsGameStatsList.Item(i).Minutes = 0 Then
                    sMins = "DNP"
                Else
                    sMins = .clsGameStatsList.Item(i).Minutes
                End If

                'show team and opp team names for pro but show team and opp city names for college
                If .TeamID <= 64 Then 'pro
                    ' A GameDate of exactly 244 is written as the all-star row: the team cell
                    ' shows ALL STAR GAME and the opponent cell is blank. TeamList is not looked
                    ' up for that game's TeamID or OpponentID.
                    If .clsGameStatsList.Item(i).GameDate = 244 Then
                        'all star game
                        sSB.Append("<tr><td>ALL STAR GAME</td><td>" & ConvertDate(.clsGameStatsList.Item(i).GameDate) & "</td><td> </td><td>" &
                                   sStarter & "</td><td>" &
                                   sMins & "</td><td>" &
                                   .clsGameStatsList.Item(i).FGM & "</td><td>" &
                                   .clsGameStatsList.Item(i).FGA & "</td><td>" &
                                   .clsGameStatsList.Item(i).FG3PM & "</td><td>" &
                                   .clsGameStatsList.Item(i).FG3PA & "</td><td>" &
                                   .clsGameStatsList.Item(i).FTM & "</td><td>" &
                                   .clsGameStatsList.Item(i).FTA & "</td><td>" &
                                   .clsGameStatsList.Item(i).ORebs & "</td><td>" &
                                   .clsGameStatsList.Item(i).DRebs & "</td><td>" &
                                   .clsGameStatsList.Item(i).ORebs + .clsGameStatsList.Item(i).DRebs & "</td><td>" &
                                   .clsGameStatsList.Item(i).Assists & "</td><td>" &
                                   .clsGameStatsList.Item(i).Fouls & "</td><td>" &
                                   .clsGameStatsList.Item(i).Steals & "</td><td>" &
                                   .clsGameStatsList.Item(i).Turnovers & "</td><td>" &
                                   .clsGameStatsList.Item(i).Blocks & "</td><td>" &
                                   .clsGameStatsList.Item(i).Points & "</td><td>" &
                                   .clsGameStatsList.Item(i).PlusMinus & "</td></tr>")


                    Else
                        ' Cells follow the header order. REB is not stored but computed as ORebs
                        ' plus DRebs, so 3 offensive and 5 defensive show as 8. A column added to
                        ' the header must be added at the same place in all three row builders.
                        sSB.Append("<tr><td>" & TeamList.Item(.clsGameStatsList.Item(i).TeamID).GetTeamName & "</td><td>" &
                                   ConvertDate(.clsGameStatsList.Item(i).GameDate) & "</td><td>" &
                                   TeamList.Item(.clsGameStatsList.Item(i).OpponentID).GetTeamName & "</td><td>" &
                                   sStarter & "</td><td>" &
                                   sMins & "</td><td>" &
                                   .clsGameStatsList.Item(i).FGM & "</td><td>" &
                                   .clsGameStatsList.Item(i).FGA & "</td><td>" &
                                   .clsGameStatsList.Item(i).FG3PM & "</td><td>" &
                                   .clsGameStatsList.Item(i).FG3PA & "</td><td>" &
                                   .clsGameStatsList.Item(i).FTM & "</td><td>" &
                                   .clsGameStatsList.Item(i).FTA & "</td><td>" &
                                   .clsGameStatsList.Item(i).ORebs & "</td><td>" &
                                   .clsGameStatsList.Item(i).DRebs & "</td><td>" &
                                   .clsGameStatsList.Item(i).ORebs + .clsGameStatsList.Item(i).DRebs & "</td><td>" &
                                   .clsGameStatsList.Item(i).Assists & "</td><td>" &
                                   .clsGameStatsList.Item(i).Fouls & "</td><td>" &
                                   .clsGameStatsList.Item(i).Steals & "</td><td>" &
                                   .clsGameStatsList.Item(i).Turnovers & "</td><td>" &
                                   .clsGameStatsList.Item(i).Blocks & "</td><td>" &
                                   .clsGameStatsList.Item(i).Points & "</td><td>" &
                                   .clsGameStatsList.Item(i).PlusMinus & "</td></tr>")
                    End If

                Else 'college

                    ' The college row matches the pro row except that it uses GetCityName for both
                    ' the team and the opponent.
                    sSB.Append("<tr><td>" & TeamList.Item(.clsGameStatsList.Item(i).TeamID).GetCityName & "</td><td>" &
                               ConvertDate(.clsGameStatsList.Item(i).GameDate) & "</td><td>" &
                               TeamList.Item(.clsGameStatsList.Item(i).OpponentID).GetCityName & "</td><td>" &
                               sStarter & "</td><td>" &
                               sMins & "</td><td>" &
                               .clsGameStatsList.Item(i).FGM & "</td><td>" &
                               .clsGameStatsList.Item(i).FGA & "</td><td>" &
                               .clsGameStatsList.Item(i).FG3PM & "</td><td>" &
                               .clsGameStatsList.Item(i).FG3PA & "</td><td>" &
                               .clsGameStatsList.Item(i).FTM & "</td><td>" &
                               .clsGameStatsList.Item(i).FTA & "</td><td>" &
                               .clsGameStatsList.Item(i).ORebs & "</td><td>" &
                               .clsGameStatsList.Item(i).DRebs & "</td><td>" &
                               .clsGameStatsList.Item(i).ORebs + .clsGameStatsList.Item(i).DRebs & "</td><td>" &
                               .clsGameStatsList.Item(i).Assists & "</td><td>" &
                               .clsGameStatsList.Item(i).Fouls & "</td><td>" &
                               .clsGameStatsList.Item(i).Steals & "</td><td>" &
                               .clsGameStatsList.Item(i).Turnovers & "</td><td>" &
                               .clsGameStatsList.Item(i).Blocks & "</td><td>" &
                               .clsGameStatsList.Item(i).Points & "</td><td>" &
                               .clsGameStatsList.Item(i).PlusMinus & "</td></tr>")

                End If


            Next

        End With


        sSB.Append("</tbody>")

        ' An empty stats list still returns the header and an empty tbody.
        Return sSB.ToString


    End Function

    ''' <summary>
    ''' Writes the text scouting report straight into #scoutingreport as a side effect. It then
    ''' returns the thead and tbody of a grades table with one row per coach on the user's team. The
    ''' grades are randomized on every call, so redrawing the card gives a fresh opinion each time.
    ''' </summary>
    Public Function ShowPCScouting()
        'show user coaches opinion on selected player

        Dim sSB As New System.Text.StringBuilder
        Dim DBDataSet As New List(Of Dictionary(Of String, Object))
        Dim s, sCoach As String
        Dim i, z As Integer
        ' Indexed from 1 as (coach 1 to 4, skill 1 to 8); index 0 is unused.
        Dim sRatings(4, 8) As String
        ' Indexed as (evaluation 1 to 3, coach 1 to 4), where 1 is offensive, 2 is defensive and 3
        ' is potential.
        Dim bMin(3, 4), bMax(3, 4) As Integer
        ' Entry 1 is the offensive multiplier, 2 the defensive one and 3 the potential one. All
        ' three are overwritten for each coach.
        Dim iCoachEval(3) As Double

        'show scouting report
        s = "<div class='ui tiny orange message'>This is a current opinion of each coach - the accuracy and consistency of the opinion will change based on the coach's ratings</div>"
        ' The selected ID is forced to a whole number with Val and CLng before it goes into the
        ' query text, and it is matched against the RookieID column. Only the first returned row
        ' is read.
        DBDataSet = g_gameDB.loadDataListSQL("SELECT * FROM Players WHERE RookieID = " & CLng(Val(g_SelectedPID)))
        If DBDataSet.Count > 0 Then
            If DBDataSet(0)("Strengths") <> "" Then
                s = s & DBDataSet(0)("Strengths")
            End If
            If DBDataSet(0)("Weaknesses") <> "" Then
                s = s & "<br><br>" & DBDataSet(0)("Weaknesses")
            End If
        Else
            ' With no matching row the banner is followed by No report at this time. A row whose
            ' fields are both empty leaves only the banner and the line breaks.
            s = s & "No report at this time"
        End If
        s = s & "<br><br>"
        ' The report goes into the page at once, before the grades table is built and returned.
        g_webUI.html("#scoutingreport", s, False)


        'clear text
        For i = 1 To 4
            ' Every grade cell starts as a dash.
            For z = 1 To 8
                sRatings(i, z) = "-"
            Next
        Next

        'ratings
        sSB.Append("<thead><tr><th style='font-size: 17px;'>Coach</th><th style='font-size: 17px; text-align: center;'>Scoring</th><th style='font-size: 17px; text-align: center;'>Passing</th><th style='font-size: 17px; text-align: center;'>Handling</th><th style='font-size: 17px; text-align: center;'>Off. Reb.</th><th style='font-size: 17px; text-align: center;'>Def. Reb.</th><th style='font-size: 17px; text-align: center;'>Defense</th><th style='font-size: 17px; text-align: center;'>Blocking</th><th style='font-size: 17px; text-align: center;'>Stealing</th></tr></thead>")
        sSB.Append("<tbody>")

        ' Coach rows are built only when a user is loaded and that user's team ID is above zero.
        ' Otherwise the header and an empty tbody are returned.
        If UserLoaded > 0 Then
            If NonPlayerList.Item(UserLoaded).TeamID > 0 Then 'don't do if free agent
                For i = 1 To 4
                    'set up coach titles
                    sCoach = ""
                    If i = 1 Then sCoach = "Head Coach :"
                    If i = 2 Then sCoach = "1st Asst. Coach :"
                    If i = 3 Then sCoach = "2nd Asst. Coach :"
                    If i = 4 Then sCoach = "3rd Asst. Coach :"

                    ' A coach slot holding 0 is empty and gets no row, so a team with two coaches
                    ' shows two rows. Rows keep slot order, with the head coach first.
                    If TeamList.Item(NonPlayerList.Item(UserLoaded).TeamID).GetCoachID(i) > 0 Then

                        'reduce variance based on coaching skill
                        With NonPlayerList.Item(TeamList.Item(NonPlayerList.Item(UserLoaded).TeamID).GetCoachID(i))

                            sCoach = sCoach & " " & .GetFirstName & " " & .GetLastName

                            'sets min and maxes based on offensive eval for Insight (to determine overall effect)
                            If .GetEvalOff(1) < 40 Then
                                ' Each of the three evaluations picks a band: below 40 gives 75 to
                                ' 125, below 55 gives 80 to 120, below 75 gives 85 to 115, below
                                ' 90 gives 90 to 110, and up to 100 gives 95 to 105. The higher
                                ' the evaluation, the narrower the band, and the closer that
                                ' coach's grades sit to the player's ratings.
                                bMin(1, i) = 75
                                bMax(1, i) = 125
                            ElseIf .GetEvalOff(1) < 55 Then
                                bMin(1, i) = 80
                                bMax(1, i) = 120
                            ElseIf .GetEvalOff(1) < 75 Then
                                bMin(1, i) = 85
                                bMax(1, i) = 115
                            ElseIf .GetEvalOff(1) < 90 Then
                                bMin(1, i) = 90
                                bMax(1, i) = 110
                            ElseIf .GetEvalOff(1) <= 100 Then
                                bMin(1, i) = 95
                                bMax(1, i) = 105
                            End If

                            'sets min and maxes based on defensive eval for Awareness (individual defense)
                            If .GetEvalDef(1) < 40 Then
                                bMin(2, i) = 75
                                bMax(2, i) = 125
                            ElseIf .GetEvalDef(1) < 55 Then
                                bMin(2, i) = 80
                                bMax(2, i) = 120
                            ElseIf .GetEvalDef(1) < 75 Then
                                bMin(2, i) = 85
                                bMax(2, i) = 115
                            ElseIf .GetEvalDef(1) < 90 Then
                                bMin(2, i) = 90
                                bMax(2, i) = 110
                            ElseIf .GetEvalDef(1) <= 100 Then
                                bMin(2, i) = 95
                                bMax(2, i) = 105
                            End If

                            'sets min and maxes based on potential eval for Potential (predicting performance)
                            If .GetEvalPot(1) < 40 Then
                                bMin(3, i) = 75
                                bMax(3, i) = 125
                            ElseIf .GetEvalPot(1) < 55 Then
                                bMin(3, i) = 80
                                bMax(3, i) = 120
                            ElseIf .GetEvalPot(1) < 75 Then
                                bMin(3, i) = 85
                                bMax(3, i) = 115
                            ElseIf .GetEvalPot(1) < 90 Then
                                bMin(3, i) = 90
                                bMax(3, i) = 110
                            ElseIf .GetEvalPot(1) <= 100 Then
                                bMin(3, i) = 95
                                bMax(3, i) = 105
                            End If


                        End With

                        'once min and max set for each attribute, get random between for each attribute to determine overal effect
                        iCoachEval(1) = RandomRange(bMin(1, i), bMax(1, i)) / 100
                        ' Dividing by 100 turns a band into a multiplier, so a band of 85 to 115
                        ' yields a factor between 0.85 and 1.15. Each coach draws fresh values.
                        iCoachEval(2) = RandomRange(bMin(2, i), bMax(2, i)) / 100
                        iCoachEval(3) = RandomRange(bMin(3, i), bMax(3, i)) / 100

                        'apply to scouting report
                        With PlayerList.Item(g_SelectedPID)
                            ' Each grade takes the index-1 rating at 80 percent, scaled by the
                            ' offensive or defensive multiplier, plus the index-2 rating at 20
                            ' percent, scaled by the potential multiplier. The first four skills
                            ' use the offensive multiplier and the last four use the defensive
                            ' one. Example: Scoring values 70 and 80 with factors 1.10 and 0.90
                            ' give 61.6 + 14.4 = 76, which ConvertScout grades B+.
                            sRatings(i, 1) = ConvertScout((.GetScoring(1) * iCoachEval(1) * 0.8) + (.GetScoring(2) * iCoachEval(3) * 0.2))
                            sRatings(i, 2) = ConvertScout((.GetPassing(1) * iCoachEval(1) * 0.8) + (.GetPassing(2) * iCoachEval(3) * 0.2))
                            sRatings(i, 3) = ConvertScout((.GetHandling(1) * iCoachEval(1) * 0.8) + (.GetHandling(2) * iCoachEval(3) * 0.2))
                            sRatings(i, 4) = ConvertScout((.GetOReb(1) * iCoachEval(1) * 0.8) + (.GetOReb(2) * iCoachEval(3) * 0.2))
                            sRatings(i, 5) = ConvertScout((.GetDReb(1) * iCoachEval(2) * 0.8) + (.GetDReb(2) * iCoachEval(3) * 0.2))
                            sRatings(i, 6) = ConvertScout((.GetDefender(1) * iCoachEval(2) * 0.8) + (.GetDefender(2) * iCoachEval(3) * 0.2))
                            sRatings(i, 7) = ConvertScout((.GetBlock(1) * iCoachEval(2) * 0.8) + (.GetBlock(2) * iCoachEval(3) * 0.2))
                            sRatings(i, 8) = ConvertScout((.GetSteal(1) * iCoachEval(2) * 0.8) + (.GetSteal(2) * iCoachEval(3) * 0.2))
                        End With

                        ' Writes one row per existing coach, with the title and name in the first
                        ' cell and the eight grades in header order.
                        sSB.Append("<tr><td style='font-size: 15px;'>" & sCoach & "</td><td style='font-size: 15px; text-align: center;'>" & sRatings(i, 1) & "</td><td style='font-size: 15px; text-align: center;'>" & sRatings(i, 2) & "</td><td style='font-size: 15px; text-align: center;'>" & sRatings(i, 3) & "</td><td style='font-size: 15px; text-align: center;'>" & sRatings(i, 4) & "</td><td style='font-size: 15px; text-align: center;'>" & sRatings(i, 5) & "</td><td style='font-size: 15px; text-align: center;'>" & sRatings(i, 6) & "</td><td style='font-size: 15px; text-align: center;'>" & sRatings(i, 7) & "</td><td style='font-size: 15px; text-align: center;'>" & sRatings(i, 8) & "</td></tr>")

                    End If
                Next

            End If
        End If

        sSB.Append("</tbody>")

        Return sSB.ToString

    End Function

    ''' <summary>
    ''' Maps a number to a letter grade by descending thresholds, and the first threshold met wins,
    ''' so 76 is B+ and 74.9 is B. Anything below 36 is F. The parameter is untyped, so it takes the
    ''' Double sums from ShowPCScouting without rounding.
    ''' </summary>
    Private Function ConvertScout(ByVal iRating) As String
        Dim sConvertScout As String = "-"

        If iRating >= 95 Then
            sConvertScout = "A+"
        ElseIf iRating >= 88 Then
            sConvertScout = "A"
        ElseIf iRating >= 81 Then
            sConvertScout = "A-"
        ElseIf iRating >= 75 Then
            sConvertScout = "B+"
        ElseIf iRating >= 69 Then
            sConvertScout = "B"
        ElseIf iRating >= 63 Then
            sConvertScout = "B-"
        ElseIf iRating >= 58 Then
            sConvertScout = "C+"
        ElseIf iRating >= 53 Then
            sConvertScout = "C"
        ElseIf iRating >= 48 Then
            sConvertScout = "C-"
        ElseIf iRating >= 44 Then
            sConvertScout = "D+"
        ElseIf iRating >= 40 Then
            sConvertScout = "D"
        ElseIf iRating >= 36 Then
            sConvertScout = "D-"
        Else
            sConvertScout = "F"
        End If

        Return sConvertScout

    End Function

    ''' <summary>
    ''' Steps back one place in CardOrder, which holds player IDs from slot 1, with 0 marking the
    ''' end of the filled part. From slot 1 it wraps to the last filled slot instead.
    ''' </summary>
    Public Function ShowLastPlayer()
        'show last player card

        If CardLocation > 1 Then
            CardLocation = CardLocation - 1
            ' g_SelectedPID is changed before ShowPlayerCard runs, since the methods here read the
            ' player from g_SelectedPID.
            g_SelectedPID = CardOrder(CardLocation)
            ShowPlayerCard()

            ' The page-side vbDisplayNewPlayerCard runs only after the card has been rebuilt.
            g_webUI.executeJavaScript("vbDisplayNewPlayerCard()")
        Else
            Dim i As Integer
            ' Scans for the first zero slot and takes the slot before it as the last card. Setting
            ' i to 1800 ends the loop after this pass. If all 1800 slots are filled, the last slot
            ' is used. Example: CardOrder starting 12, 40, 7, 0 gives position 3 and player 7.
            For i = 1 To 1800
                If CardOrder(i) = 0 Then
                    CardLocation = i - 1
                    i = 1800
                ElseIf i = 1800 Then
                    CardLocation = 1800
                End If
            Next

            g_SelectedPID = CardOrder(CardLocation)
            ShowPlayerCard()

            g_webUI.executeJavaScript("vbDisplayNewPlayerCard()")

        End If

    End Function

    ''' <summary>
    ''' Steps forward one place in CardOrder and wraps to slot 1, either from slot 1800 or when the
    ''' next slot holds 0. With CardOrder starting 12, 40, 7, 0 and the position at 3, the next card
    ''' is slot 1, player 12.
    ''' </summary>
    Public Function ShowNextPlayer()
        'show next player card
        If CardLocation = 1800 Then
            ' Handling slot 1800 first means the code never reads past slot 1800.
            CardLocation = 1
            g_SelectedPID = CardOrder(CardLocation)
            ShowPlayerCard()

            g_webUI.executeJavaScript("vbDisplayNewPlayerCard()")
        Else
            ' A zero in the next slot marks the end of the filled list, so the position wraps to
            ' the start.
            If CardOrder(CardLocation + 1) > 0 Then
                CardLocation = CardLocation + 1
            Else
                CardLocation = 1
            End If
            g_SelectedPID = CardOrder(CardLocation)
            ShowPlayerCard()

            g_webUI.executeJavaScript("vbDisplayNewPlayerCard()")
        End If

    End Function

    ''' <summary>
    ''' Replaces the contents of #dualbutton with a retract button that has id btnretractstats and a
    ''' left caret. ShowExpandButton swaps the expand button back into the same slot. Both return
    ''' Nothing, so their value carries no information.
    ''' </summary>
    Public Function HideExpandButton()
        'hide the expander button

        Dim s As String = "<button type='button' class='ui icon button' id='btnretractstats'>"
        s = s & "<i class='caret square left icon'></i>"
        s = s & "</button>"
        g_webUI.html("#dualbutton", s, False)

        Return Nothing

    End Function


    ''' <summary>
    ''' Writes the expand button, with id btnexpandstats and a right caret, into #dualbutton,
    ''' undoing HideExpandButton.
    ''' </summary>
    Public Function ShowExpandButton()
        'show the expander button

        Dim s As String = "<button type='button' class='ui icon button' id='btnexpandstats'>"
        s = s & "<i class='caret square right icon'></i>"
        s = s & "</button>"
        g_webUI.html("#dualbutton", s, False)

        Return Nothing

    End Function


End Class
