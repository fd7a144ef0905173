''' <summary>
''' The start: loads a league folder into the globals and hands over to the window.
''' </summary>
Module Program
    Sub Main(args As String())
        If args.Length = 0 Then
            Console.WriteLine("Usage: DDSPB2021.exe LEAGUEFOLDER")
            Return
        End If
        LoadLeague(args(0))
        MPCommishLogin = True ' the commissioner (UserLoaded 0) starts logged in, as his office logs him in
        g_webUI = New ElectricUI.WebUI()
        g_webUI.Run(Console.In)
    End Sub

    ''' <summary>
    ''' A league folder holds game.db, commish.db (the commissioner's) and ownerN.db for each human
    ''' coach whose NonPlayerID is N. Every list is filled in id order, so item n has id n.
    ''' </summary>
    Public Sub LoadLeague(folder As String)
        g_gameDB = New ElectricUI.DataAccess(IO.Path.Combine(folder, "game.db"))
        g_commishDB = New ElectricUI.DataAccess(IO.Path.Combine(folder, "commish.db"))

        League = New clsLeague
        Fill(League, g_gameDB.loadDataListSQL("SELECT * FROM League")(0))
        PlayerList = LoadList(Of clsPlayer)("SELECT * FROM Players ORDER BY PlayerID")
        TeamList = LoadList(Of clsTeam)("SELECT * FROM Teams ORDER BY TeamID")
        NonPlayerList = LoadList(Of clsNonPlayer)("SELECT * FROM NonPlayers ORDER BY NonPlayerID")
        CountryList = LoadList(Of clsCollege)("SELECT * FROM Countries ORDER BY CountryID", "CountryName")
        CollegeList = LoadList(Of clsCollege)("SELECT * FROM Colleges ORDER BY CollegeID", "CollegeName")
        InjuryList = LoadList(Of clsInjury)("SELECT * FROM Injuries ORDER BY InjuryID")
        ' One item per player, in PlayerList order; a player without a row gets an empty one.
        CurrentStatsList = LoadList(Of clsStat)("SELECT CurrentStats.* FROM Players LEFT JOIN CurrentStats ON CurrentStats.PlayerID = Players.PlayerID ORDER BY Players.PlayerID")
        DLeagueStatsList = LoadList(Of clsStat)("SELECT DLeagueStats.* FROM Players LEFT JOIN DLeagueStats ON DLeagueStats.PlayerID = Players.PlayerID ORDER BY Players.PlayerID")

        For Each row In g_gameDB.loadDataListSQL("SELECT * FROM GameStats ORDER BY GameDate")
            Dim gameStat As New clsGameStat
            Fill(gameStat, row)
            PlayerList.Item(CInt(row("PlayerID"))).clsGameStatsList.Add(gameStat)
        Next

        ReDim g_ownerDB(NonPlayerList.Count)
        For Each coach As clsNonPlayer In NonPlayerList
            If coach.IsHuman Then
                g_ownerDB(coach.NonPlayerID) = New ElectricUI.DataAccess(IO.Path.Combine(folder, "owner" & coach.NonPlayerID & ".db"))
            End If
        Next

        ' Until a page sets its own card order, the cards step through the league's players.
        For k = 1 To Math.Min(PlayerList.Count, 1800)
            CardOrder(k) = PlayerList.Item(k).PlayerID
        Next
    End Sub

    Private Function LoadList(Of T As New)(sql As String, Optional keyColumn As String = Nothing) As Collection
        Dim list As New Collection
        For Each row In g_gameDB.loadDataListSQL(sql)
            Dim item As New T
            Fill(item, row)
            If keyColumn Is Nothing Then
                list.Add(item)
            Else
                list.Add(item, row(keyColumn))
            End If
        Next
        Return list
    End Function

    ''' <summary>
    ''' Sets each field of obj from the column of the same name. A column named with an index after
    ''' the name (Scoring3) sets that element of the array field. NULLs, and columns that name no
    ''' field, are left out.
    ''' </summary>
    Private Sub Fill(obj As Object, row As Dictionary(Of String, Object))
        Const fields = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.IgnoreCase
        For Each column In row.Where(Function(c) c.Value IsNot Nothing)
            Dim field = obj.GetType().GetField(column.Key, fields)
            If field IsNot Nothing Then
                field.SetValue(obj, Convert.ChangeType(column.Value, field.FieldType))
            Else
                Dim name = column.Key.TrimEnd("0123456789".ToCharArray())
                field = obj.GetType().GetField(name, fields)
                If field IsNot Nothing AndAlso field.FieldType.IsArray Then
                    CType(field.GetValue(obj), Array).SetValue(Convert.ChangeType(column.Value, field.FieldType.GetElementType()), CInt(column.Key.Substring(name.Length)))
                End If
            End If
        Next
    End Sub
End Module
