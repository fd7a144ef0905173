''' <summary>
''' A team, with the field names and types of Team20_Input.
''' </summary>
Public Class clsTeam
    ''' <summary>
    ''' The class has no TeamID field, so Fill skips that column and a team's only id is its place
    ''' in TeamList, which is ordered by TeamID.
    ''' </summary>
    Public AffilID As Short
    Private CityName As String
    Private TeamName As String
    ''' <summary>
    ''' Five entries, CoachID0 to CoachID4, so GetCoachID takes 0 to 4.
    ''' </summary>
    Private CoachID(4) As Short
    Public GMID As Short
    Public ManageDLRoster As Boolean
    Private LogoPath As String
    Public PrimeColor As Integer
    Public SecondColor As Integer
    ''' <summary>
    ''' Thirteen entries, 0 to 12.
    ''' </summary>
    Private ScoutRegion(12) As Short

    Public Function GetCityName() As String
        Return CityName
    End Function

    Public Function GetTeamName() As String
        Return TeamName
    End Function

    Public Function GetLogoPath() As String
        Return LogoPath
    End Function

    Public Function GetCoachID(i As Integer) As Short
        Return CoachID(i)
    End Function

    Public Function GetScoutRegion(i As Integer) As Short
        Return ScoutRegion(i)
    End Function
End Class
