''' <summary>
''' The loaded league, with the field names and types of League20_Input. Array fields have that
''' record's bounds.
''' </summary>
Public Class clsLeague
    Public GameType As Short
    Private LeagueName(3) As String
    Private SaveName(3) As String
    Public SeasonID As Short
    Public GameDate As Short
    Public TeamLoaded As Short
    Public LeagueLoaded As Short
    Public NumTeams As Short
    Public FinanceModel As Short
    Public LocalMode As Boolean
    Public IsMPLeague As Boolean
    Public RatingMode As Short
    Private LeagueLogoPath(3) As String

    Public Function GetLeagueName(i As Integer) As String
        Return LeagueName(i)
    End Function

    Public Function GetSaveName(i As Integer) As String
        Return SaveName(i)
    End Function

    Public Function GetLeagueLogoPath(i As Integer) As String
        Return LeagueLogoPath(i)
    End Function

    ''' <summary>
    ''' The folder that the pages' disk://graphics/logos/ stands for.
    ''' </summary>
    Public Function GetLogoPath() As String
        Return My.Application.Info.DirectoryPath & "/app/disk/graphics/logos/"
    End Function

    ''' <summary>
    ''' The folder that the pages' disk://graphics/nonplayers/ stands for.
    ''' </summary>
    Public Function GetNonPlayerPhotoPath() As String
        Return My.Application.Info.DirectoryPath & "/app/disk/graphics/nonplayers/"
    End Function
End Class
