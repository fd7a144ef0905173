''' <summary>
''' A player, with the field names and types of Player20_Input; array fields have that record's
''' bounds.
''' </summary>
Public Class clsPlayer
    ''' <summary>
    ''' Fill sets this from the PlayerID column, and LoadLeague then files each game log under
    ''' PlayerList.Item(PlayerID), so ids must run 1, 2, 3 with no gaps, or a log lands on the wrong
    ''' player or the lookup fails.
    ''' </summary>
    Public PlayerID As Short
    Public TeamID As Short
    Public Country As Short
    ''' <summary>
    ''' Private, yet Fill still sets it because its binding flags include NonPublic; the Get
    ''' functions below are the only way to read it, and a NULL column leaves it Nothing.
    ''' </summary>
    Private FirstName As String
    Private LastName As String
    Private Photo As String
    Private UniqueID As String
    ''' <summary>
    ''' Fill converts the SQLite integer to Boolean as nonzero True, so 1 gives True and 0 gives
    ''' False; NULL leaves False.
    ''' </summary>
    Public Inactive As Boolean
    Public Position As Short
    Public Age As Short
    ''' <summary>
    ''' Three elements, 0 to 2, filled from columns Experience0 to Experience2: Fill trims the
    ''' trailing digits to find the field and uses them as the index, so an Experience3 column would
    ''' throw in Array.SetValue.
    ''' </summary>
    Private Experience(2) As Short
    Public JerseyNum As Short
    Public Weight As Short
    Private DisplayHeight As String
    Private College As String
    Public DraftRound As Short
    Public DraftPick As Short
    ''' <summary>
    ''' Fill converts with Convert.ChangeType, so an integer column value such as 3 still arrives as
    ''' 3.0.
    ''' </summary>
    Public AttitudeC As Double
    Public AttitudeT As Double
    Public AttitudeO As Double
    Public Motivation As Double
    Public Consistency As Short
    Public Greed As Short
    Public Loyalty As Short
    Public PlayForWinner As Short
    Public PlayingTime As Short
    Public Personality As Short
    Public Durability As Short
    Public WorkEthic As Short
    Private PrefPass(2) As Short
    Private PrefDriveKick(2) As Short
    Private PrefDriveShot(2) As Short
    Private PrefPullUp(2) As Short
    Private PrefCS(2) As Short
    Private PrefPostUp(2) As Short
    Private LocPaint(2) As Short
    Private LocMidrange(2) As Short
    Private LocCorner(2) As Short
    Private LocATB(2) As Short
    ''' <summary>
    ''' Five elements, 0 to 4, from columns Scoring0 to Scoring4; a value outside Short's range
    ''' throws OverflowException in Convert.ChangeType, which propagates out of LoadLeague.
    ''' </summary>
    Private Scoring(4) As Short
    Private Passing(4) As Short
    Private Handling(4) As Short
    Private OReb(4) As Short
    Private DReb(4) As Short
    Private Block(4) As Short
    Private Steal(4) As Short
    Private Defender(4) As Short
    Private Discipline(4) As Short
    Private DrawFoul(4) As Short
    Public Endurance As Short
    Private BballIQ(4) As Short
    ''' <summary>
    ''' Fill trims only digits and keeps the underscore, so column FG_RA2 finds field FG_RA and sets
    ''' its element 2.
    ''' </summary>
    Private FG_RA(4) As Short
    Private FG_ITP(4) As Short
    Private FG_MID(4) As Short
    Private FG_COR(4) As Short
    Private FG_ATB(4) As Short
    Private FT(4) As Short
    Public TimeInjured As Short
    Public InjuryID As Short
    Public ContractYearsLeft As Short
    ''' <summary>
    ''' Integer rather than Short, with eight elements, 0 to 7, from ContractYear0 to ContractYear7.
    ''' </summary>
    Private ContractYear(7) As Integer
    Private OptionType(7) As Short
    Public BirdYears As Short
    Public CanBeExtended As Boolean
    Public RookieOptionAvailable As Boolean
    Public RookieOptionTaken As Boolean
    Public IsRFA As Boolean
    Public RightsHeld As Short
    Public HighPoints As Short
    Public HighRebounds As Short
    Public HighAssists As Short
    Public HighBlocks As Short
    Public HighSteals As Short
    Public PlayerOfGame As Short
    Public PlayerOfWeek As Short
    Public PlayerOfMonth As Short
    Public RookieOfMonth As Short
    Public TitlesWon As Short
    Public DoubleDoubles As Integer
    Public TripleDoubles As Integer
    ''' <summary>
    ''' Career totals, for the milestone tables.
    ''' </summary>
    Public CareerPoints As Integer
    Public CareerAssists As Integer
    Public CareerRebounds As Integer
    Public CareerSteals As Integer
    Public CareerBlocks As Integer
    ''' <summary>
    ''' The player's game logs (clsGameStat), 1-based, in date order.
    ''' </summary>
    Public ReadOnly clsGameStatsList As New Collection

    Public Function GetFirstName() As String
        Return FirstName
    End Function

    Public Function GetLastName() As String
        Return LastName
    End Function

    Public Function GetPhoto() As String
        Return Photo
    End Function

    Public Function GetUniqueID() As String
        Return UniqueID
    End Function

    ''' <summary>
    ''' The index must lie within the array's bounds, 0 to 2 here; GetExperience(3) throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Function GetExperience(i As Integer) As Short
        Return Experience(i)
    End Function

    Public Function GetDisplayHeight() As String
        Return DisplayHeight
    End Function

    Public Function GetCollege() As String
        Return College
    End Function

    Public Function GetPrefPass(i As Integer) As Short
        Return PrefPass(i)
    End Function

    Public Function GetPrefDriveKick(i As Integer) As Short
        Return PrefDriveKick(i)
    End Function

    Public Function GetPrefDriveShot(i As Integer) As Short
        Return PrefDriveShot(i)
    End Function

    Public Function GetPrefPullUp(i As Integer) As Short
        Return PrefPullUp(i)
    End Function

    Public Function GetPrefCS(i As Integer) As Short
        Return PrefCS(i)
    End Function

    Public Function GetPrefPostUp(i As Integer) As Short
        Return PrefPostUp(i)
    End Function

    Public Function GetLocPaint(i As Integer) As Short
        Return LocPaint(i)
    End Function

    Public Function GetLocMidrange(i As Integer) As Short
        Return LocMidrange(i)
    End Function

    Public Function GetLocCorner(i As Integer) As Short
        Return LocCorner(i)
    End Function

    Public Function GetLocATB(i As Integer) As Short
        Return LocATB(i)
    End Function

    ''' <summary>
    ''' Takes 0 to 4; index 0 is a real element, filled by a Scoring0 column, and an element whose
    ''' column was NULL or absent reads 0.
    ''' </summary>
    Public Function GetScoring(i As Integer) As Short
        Return Scoring(i)
    End Function

    Public Function GetPassing(i As Integer) As Short
        Return Passing(i)
    End Function

    Public Function GetHandling(i As Integer) As Short
        Return Handling(i)
    End Function

    Public Function GetOReb(i As Integer) As Short
        Return OReb(i)
    End Function

    Public Function GetDReb(i As Integer) As Short
        Return DReb(i)
    End Function

    Public Function GetBlock(i As Integer) As Short
        Return Block(i)
    End Function

    Public Function GetSteal(i As Integer) As Short
        Return Steal(i)
    End Function

    Public Function GetDefender(i As Integer) As Short
        Return Defender(i)
    End Function

    Public Function GetDiscipline(i As Integer) As Short
        Return Discipline(i)
    End Function

    Public Function GetDrawFoul(i As Integer) As Short
        Return DrawFoul(i)
    End Function

    Public Function GetBballIQ(i As Integer) As Short
        Return BballIQ(i)
    End Function

    Public Function GetFG_RA(i As Integer) As Short
        Return FG_RA(i)
    End Function

    Public Function GetFG_ITP(i As Integer) As Short
        Return FG_ITP(i)
    End Function

    Public Function GetFG_MID(i As Integer) As Short
        Return FG_MID(i)
    End Function

    Public Function GetFG_COR(i As Integer) As Short
        Return FG_COR(i)
    End Function

    Public Function GetFG_ATB(i As Integer) As Short
        Return FG_ATB(i)
    End Function

    Public Function GetFT(i As Integer) As Short
        Return FT(i)
    End Function

    ''' <summary>
    ''' Takes 0 to 7, one index per ContractYear column.
    ''' </summary>
    Public Function GetContractYear(i As Integer) As Integer
        Return ContractYear(i)
    End Function

    ''' <summary>
    ''' Takes 0 to 7, the same range as GetContractYear.
    ''' </summary>
    Public Function GetOptionType(i As Integer) As Short
        Return OptionType(i)
    End Function
End Class
