''' <summary>
''' Starts the program as its Sub Main does, on a new league folder made from the schema that ships
''' with the program and the example league in league/, and types commands into its window.
''' </summary>
Module TestLeague
    Private ReadOnly standardOutput As IO.TextWriter = Console.Out

    ''' <summary>
    ''' Makes the league, applies changes (SQL on game.db) to it, runs the program with the commands
    ''' as its input, and returns what it printed. The window and the globals stay as the commands
    ''' left them.
    ''' </summary>
    Function RunProgram(changes As String, ParamArray commands() As String) As String
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "ddspb-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        MakeDatabase(folder, "game.db", "game.sql", "league/game.sql")
        MakeDatabase(folder, "commish.db", "owner.sql", "league/commish.sql")
        MakeDatabase(folder, "owner1.db", "owner.sql", "league/owner1.sql")
        MakeDatabase(folder, "owner2.db", "owner.sql", "league/owner2.sql")
        RunSql(folder, "game.db", changes)

        ' A new start: the program's globals as a fresh process has them.
        UserLoaded = 0
        MPCommishLogin = False
        UseCardOrder = False
        CardLocation = 0

        Dim output As New IO.StringWriter
        Console.SetIn(New IO.StringReader(String.Join(vbLf, commands)))
        Console.SetOut(output)
        Try
            Program.Main({folder})
        Finally
            Console.SetOut(standardOutput)
        End Try
        Return output.ToString()
    End Function

    Private Sub MakeDatabase(folder As String, file As String, ParamArray scripts() As String)
        For Each script In scripts
            RunSql(folder, file, IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, script)))
        Next
    End Sub

    Private Sub RunSql(folder As String, file As String, sql As String)
        If sql <> "" Then
            Dim database As New ElectricUI.DataAccess(IO.Path.Combine(folder, file))
            database.preparedInsert(sql, New List(Of ElectricUI.DataAccess.insertParameterSQLite))
        End If
    End Sub

    ''' <summary>
    ''' Fills the card order as a list page does: its players from slot 1, the opened card at location.
    ''' </summary>
    Sub SetCardOrder(location As Integer, ParamArray playerIDs() As Integer)
        Array.Clear(CardOrder, 0, CardOrder.Length)
        playerIDs.CopyTo(CardOrder, 1)
        CardLocation = location
        UseCardOrder = True
    End Sub

    ''' <summary>
    ''' What an element of the page now holds.
    ''' </summary>
    Function Shown(selector As String) As String
        Return g_webUI.Elements(selector)
    End Function
End Module
