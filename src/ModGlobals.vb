''' <summary>
''' The program's globals: the window, the league's databases and lists, who is logged in, and the
''' card order. Beside them are the helper functions that every screen calls.
''' </summary>
Module ModGlobals
    Public g_webUI As ElectricUI.WebUI
    Public g_gameDB As ElectricUI.DataAccess
    Public g_commishDB As ElectricUI.DataAccess
    ''' <summary>
    ''' Each human coach's own database, at his NonPlayerID.
    ''' </summary>
    Public g_ownerDB() As ElectricUI.DataAccess

    Public League As clsLeague
    ''' <summary>
    ''' The lists are 1-based, and item n is the one with id n. CollegeList and CountryList are
    ''' keyed by name as well. CurrentStatsList and DLeagueStatsList hold one item per player, in
    ''' PlayerList order.
    ''' </summary>
    Public PlayerList As New Collection
    Public TeamList As New Collection
    Public NonPlayerList As New Collection
    Public CountryList As New Collection
    Public CollegeList As New Collection
    Public InjuryList As New Collection
    Public CurrentStatsList As New Collection
    Public DLeagueStatsList As New Collection

    ''' <summary>
    ''' The logged-in user: 0 is the commissioner, any other value a coach's NonPlayerID.
    ''' </summary>
    Public UserLoaded As Integer
    Public LastUser As Integer
    Public MPCommishLogin As Boolean
    Public sActiveForm As String
    Public UseCardOrder As Boolean
    ''' <summary>
    ''' The player ids that the cards step through, from slot 1; a 0 ends the list.
    ''' </summary>
    Public CardOrder(1800) As Integer
    Public CardLocation As Integer
    Public g_SelectedPID As Integer
    Public TradeCameFrom As String
    Public IncomingTrade As Boolean
    Public EmptyBackStack As Boolean

    Private randomizer As New Random

    Public Function fileExists(path As String) As Boolean
        Return IO.File.Exists(path)
    End Function

    ''' <summary>
    ''' Game day n is n - 1 days after July 1 of the season: day 244 of season 2021 is "Mar 1, 2022".
    ''' </summary>
    Public Function ConvertDate(day As Integer) As String
        Return New Date(League.SeasonID, 7, 1).AddDays(day - 1).ToString("MMM d, yyyy", Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Function GetToday() As String
        Return ConvertDate(League.GameDate)
    End Function

    Public Function GetStage() As String
        Select Case League.GameDate
            Case 120 To 297
                Return "Regular Season"
            Case 298 To 363
                Return "Playoffs"
            Case Else
                Return "Offseason"
        End Select
    End Function

    ''' <summary>
    ''' Positions 1 to 5 in the order of the Depth fields of Player20_Input.
    ''' </summary>
    Public Function ConvertFullPosition(pos As Integer) As String
        Return Choose(pos, "Point Guard", "Shooting Guard", "Small Forward", "Power Forward", "Center")
    End Function

    Public Function ConvertIndivPosition(pos As Integer) As String
        Return Choose(pos, "PG", "SG", "SF", "PF", "C")
    End Function

    ''' <summary>
    ''' The player's country flag; size 1 is the small flag beside the name.
    ''' </summary>
    Public Function GetFlagCode(playerID As Integer, size As Integer) As String
        Dim plr As clsPlayer = PlayerList.Item(playerID)
        Return "<img src='disk://graphics/flags/" & CountryList.Item(plr.Country).GetCollegeLogo & "' style='height:" & (12 * size) & "px'>"
    End Function

    ''' <summary>
    ''' The eight skills at one index (1 current, 2 potential), in the order Scoring, Passing,
    ''' Handling, OReb, DReb, Defender, Block, Steal.
    ''' </summary>
    Private Function SkillRatings(playerID As Integer, index As Integer) As Integer()
        Dim plr As clsPlayer = PlayerList.Item(playerID)
        Return {plr.GetScoring(index), plr.GetPassing(index), plr.GetHandling(index), plr.GetOReb(index), plr.GetDReb(index), plr.GetDefender(index), plr.GetBlock(index), plr.GetSteal(index)}
    End Function

    Private Function RoundHalfUp(value As Double) As Integer
        Return CInt(Math.Round(value, MidpointRounding.AwayFromZero))
    End Function

    ''' <summary>
    ''' The mean of the eight skills at index on the ten-star scale, kept within 1 to 10.
    ''' </summary>
    Private Function StarRating(playerID As Integer, index As Integer) As Integer
        Return Math.Max(1, Math.Min(10, RoundHalfUp(SkillRatings(playerID, index).Average() / 10)))
    End Function

    Public Function GetRating(playerID As Integer) As Integer
        Return StarRating(playerID, 1)
    End Function

    Public Function GetRatingPot(playerID As Integer) As Integer
        Return StarRating(playerID, 2)
    End Function

    Private Function StarCode(n As Integer, starClass As String, style As String) As String
        Dim sb As New Text.StringBuilder
        For i = 1 To 10
            sb.Append("<i class='" & starClass & If(i <= n, " icon'", " outline icon'") & style & "></i>")
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' n filled stars, then empty ones up to ten.
    ''' </summary>
    Public Function GetRatingStarCode(n As Integer) As String
        Return StarCode(n, "star", "")
    End Function

    Public Function GetPCRatingStarCodeMed(n As Integer, colour As String) As String
        Return StarCode(n, "medium star", " style='color:" & colour & "'")
    End Function

    ''' <summary>
    ''' "I" is inside shooting (FG_RA and FG_ITP), "O" outside (FG_MID, FG_COR and FG_ATB), at
    ''' index 3 like the other shown ratings.
    ''' </summary>
    Public Function DisplayFGRating(playerID As Integer, kind As String) As Integer
        Dim plr As clsPlayer = PlayerList.Item(playerID)
        If kind = "I" Then
            Return RoundHalfUp((plr.GetFG_RA(3) + plr.GetFG_ITP(3)) / 2)
        End If
        Return RoundHalfUp((plr.GetFG_MID(3) + plr.GetFG_COR(3) + plr.GetFG_ATB(3)) / 3)
    End Function

    ''' <summary>
    ''' A label for each skill of 80 or more; "rookiecard_none", a prospect not scouted, gets one
    ''' "Not Scouted" label instead.
    ''' </summary>
    Public Function GetTypeCode(playerID As Integer, card As String, colour As String) As String
        Dim types As New List(Of String)
        If card = "rookiecard_none" Then
            types.Add("Not Scouted")
        Else
            Dim names() As String = {"Scorer", "Passer", "Ball Handler", "Offensive Rebounder", "Defensive Rebounder", "Defender", "Shot Blocker", "Thief"}
            Dim skills() As Integer = SkillRatings(playerID, 1)
            For i = 0 To 7
                If skills(i) >= 80 Then types.Add(names(i))
            Next
        End If
        Return String.Concat(types.Select(Function(t) "<div class='ui label' style='background-color:" & colour & "; color:white'>" & t & "</div>"))
    End Function

    ''' <summary>
    ''' The colour moved toward white by amount (0.1 is a tenth of the way), as "#RRGGBB".
    ''' </summary>
    Public Function LightenColor(colour As String, amount As Double) As String
        Dim c = System.Drawing.ColorTranslator.FromHtml(colour)
        Dim lighten = Function(v As Integer) RoundHalfUp(v + (255 - v) * amount)
        Return String.Format("#{0:X2}{1:X2}{2:X2}", lighten(c.R), lighten(c.G), lighten(c.B))
    End Function

    ''' <summary>
    ''' A random whole number from low to high, both included.
    ''' </summary>
    Public Function RandomRange(low As Integer, high As Integer) As Integer
        Return randomizer.Next(low, high + 1)
    End Function

    ''' <summary>
    ''' The injured players of the loaded team; none when no team is loaded.
    ''' </summary>
    Private Function InjuredPlayers() As List(Of clsPlayer)
        Return (From plr As clsPlayer In PlayerList Where League.TeamLoaded > 0 And plr.TeamID = League.TeamLoaded And plr.InjuryID > 0).ToList()
    End Function

    Public Function GetAlertCount() As Integer
        Return InjuredPlayers().Count
    End Function

    Public Function GetAlerts() As String
        Dim sb As New Text.StringBuilder
        For Each plr In InjuredPlayers()
            sb.Append("<div class='item'><i class='user injured icon'></i>" & plr.GetFirstName & " " & plr.GetLastName & " - " & InjuryList.Item(plr.InjuryID).GetInjuryName & " (" & plr.TimeInjured & " days)</div>")
        Next
        Return sb.ToString
    End Function
End Module
