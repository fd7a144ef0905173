''' <summary>
''' A player's line in one game, with the field names and types of GameStat20_Input.
''' </summary>
Public Class clsGameStat
    Public GameDate As Short
    Public TeamID As Short
    Public OpponentID As Short
    Public Minutes As Short
    Public FGA As Short
    Public FGM As Short
    Public FTA As Short
    Public FTM As Short
    Public FG3PA As Short
    Public FG3PM As Short
    Public Points As Short
    Public Assists As Short
    Public ORebs As Short
    Public DRebs As Short
    Public Steals As Short
    Public Blocks As Short
    Public Turnovers As Short
    Public Fouls As Short
    Public PlusMinus As Short
    Public Starter As Boolean
End Class
