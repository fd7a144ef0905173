''' <summary>
''' Declares the plain data records a league is held in: league settings, players, draft rookies,
''' free agents, scheduled games, season and per-game statistics, teams, team totals, team records,
''' coaches and executives, awards, colleges, record counts, injuries, suggestions, transactions and
''' id pairs. The types share no state and call nothing but their own Initialize. Every array field
''' starts as Nothing, so a structure that has an Initialize must have it called before any array is
''' read or indexed. Structures are value types but arrays are references, so assigning one record
''' to another leaves both sharing the same arrays until one is given new ones.
''' </summary>
Module modUserTypes20
    ''' <summary>
    ''' Holds the settings of one league: names, counts, rule switches, simulation options, upload
    ''' details and file paths, plus arrays sized by Initialize. Fields declared with Dim inside a
    ''' structure are public, so any code can set them directly.
    ''' </summary>
    Structure League20_Input
    Dim GameType As Short
    Dim LeagueName() As String
    Dim SaveName() As String
    Dim ConfName() As String        '6.34
    Dim DivName() As String         '6.34
    Dim ChampName() As String
    Dim DDSCBPath As String         '6.34
    Dim TotalPIDs As Integer
    Dim TotalOIDs As Integer
    Dim TotalGames As Integer
    Dim SeasonID As Short
    Dim GameDate As Short
    Dim TeamLoaded As Short
    Dim LeagueLoaded As Short
    Dim NumDivisions As Short
    Dim NumTeams As Short                                                                          '6.34 Start
    Dim FinanceModel As Short                                                       '6.36
    Dim SalaryCap As Integer
    Dim LuxuryCap As Integer
    Dim PlayoffType As String                                                                           '6.34 End
    Dim LocalMode As Boolean
    Dim InitialDraft As Boolean
    Dim NinetyDayRule As Boolean
    Dim SixtyDayRule As Boolean
    Dim ThirtyDayRule As Boolean
    Dim ConsecutivePicksRule As Boolean
    Dim UseOutsideRookies As Boolean
    Dim SimReminder As Boolean
    Dim StopOnInjury As Boolean
    Dim StopOnEmail As Boolean
    Dim OutputPBP As Boolean
    Dim AutoSim As Boolean
    Dim AutoDepth As Boolean
    Dim AutoManage As Boolean
    Dim AutoOffseason As Boolean
    Dim AutoSave As Boolean
    Dim UseForeign As Boolean
    Dim UseHighSchool As Boolean
    Dim IsMPLeague As Boolean
    Dim ThreePointDone As Boolean
    Dim DunkDone As Boolean
    Dim RookieGameDone As Boolean
    Dim ASGDone As Boolean
    Dim LastHTML As Short
    Dim CanBeFired As Boolean
    Dim IgnoreForeign As Boolean
    Dim UseInteraction As Boolean
    Dim UseInflation As Boolean
    Dim RandomTraits As Boolean
    Dim RatingMode As Short                                                                         '6.11
    Dim DynamicRatings As Boolean
    Dim Historical As Boolean
    Dim MakeGameLogs As Boolean
    Dim RandomDraftClass As Boolean
    Dim InjuryFactor As Short
    Dim ThreeFactor As Short
    Dim PaceAdjustment As Short                                                                     '5.8
    Dim ShowPriorSimDay As Boolean
    Dim SimStyle As Short
    Dim LotteryType As Short
    Dim FTPSite As String
    Dim FTPUser As String
    Dim FTPPath As String
    Dim FTPPassword As String
    Dim LeagueLogoPath() As String
    Dim LogoPath As String
    Dim CourtPath As String
    Dim PhotoPath As String
    Dim NonPlayerPhotoPath As String                                                                '5.7.4
        Dim OwnerPhotoPath As String                                                                        '6.34
        Dim JerseyPath As String
        Dim LeagueMin() As Integer
    Dim LeagueMax() As Integer
    Dim Rookie() As Integer
    ''' <summary>
    ''' Allocates every array of this structure in one place; each ReDim creates an array from index
    ''' 0 up to the bound given. ReDim without Preserve replaces the old array, so calling this
    ''' after values are loaded discards them all. Call it on the variable or array element itself:
    ''' on a copy returned by a property or a List indexer it fills only that temporary copy.
    ''' </summary>
    Public Sub Initialize()
' A bound of 3 gives four slots, 0 to 3; SaveName and LeagueLogoPath use the same bound, so index
' i lines up across the three arrays. New string slots hold Nothing, not an empty string.
ReDim LeagueName(3) ' 0 To 3)
        ReDim SaveName(3) ' 0 To 3)
            ' ConfName gets 12 slots (0 to 11) but DivName gets 13 (0 to 12), so the two cannot be
            ' walked with one shared loop bound without going out of range on one of them.
            ReDim ConfName(11)                                          '6.34
            ReDim DivName(12)                                           '6.34
            ReDim ChampName(4) ' 0 To 4)
            ReDim LeagueLogoPath(3) ' 0 To 3)
            ' LeagueMin and LeagueMax share the bound 10, giving 11 slots each, so each index has
            ' a matching minimum and maximum.
            ReDim LeagueMin(10) ' 0 To 10)
            ReDim LeagueMax(10) ' 0 To 10)
            ' Rookie gets 33 Integer slots, indices 0 to 32, each starting at zero.
            ReDim Rookie(32) ' 0 To 32)
        End Sub
    End Structure

    ''' <summary>
    ''' Holds one player's identity, position flags, ratings, tendencies, injury, contract, trade,
    ''' demand, honour and weekly or monthly scoring data. Scalar fields default to zero, False or
    ''' Nothing, and the arrays exist only after Initialize.
    ''' </summary>
    Structure Player20_Input
    Dim PlayerID As Short
    Dim TeamID As Short
    Dim Destiny As Short
    Dim Country As Short
    Dim FirstName As String
    Dim LastName As String
    Dim Photo As String
    Dim UniqueID As String
    Dim DepthPG As Boolean
    Dim DepthSG As Boolean
    Dim DepthSF As Boolean
    Dim DepthPF As Boolean
    Dim DepthC As Boolean
    Dim Inactive As Boolean
    Dim Position As Short
    Dim Age As Short
    ''' <summary>
    ''' In this structure Experience is an array, while Rookie20_Input keeps Experience as a single
    ''' Short, so copying a rookie into a player needs code that places the value into an element.
    ''' </summary>
    Dim Experience() As Short
    Dim JerseyNum As Short
    Dim Height As Short
    Dim Weight As Short
    Dim DisplayHeight As String
    Dim College As String
    Dim DraftRound As Short
    Dim DraftPick As Short
    Dim DraftYear As Short
    ''' <summary>
    ''' These four values are Double while the other personality values are Short, so converting
    ''' between them loses any fractional part.
    ''' </summary>
    Dim AttitudeC As Double
    Dim AttitudeT As Double
    Dim AttitudeO As Double
    Dim Motivation As Double
    Dim Consistency As Short
    Dim Rhythm As Short 'changed from ff
    Dim Greed As Short
    Dim Loyalty As Short
    Dim PlayForWinner As Short
    Dim PlayingTime As Short
    Dim Personality As Short
    Dim Durability As Short
    Dim WorkEthic As Short
    Dim Popularity As Short
    Dim ScoutedCredits() As Short
    Dim ScoutedPotential() As Short
    Dim DunkRate As Short
    Dim RARate As Short
    Dim PrefPass() As Short
    Dim PrefDriveKick() As Short
    Dim PrefDriveShot() As Short
    Dim PrefPullUp() As Short
    Dim PrefCS() As Short
    Dim PrefPostUp() As Short
    Dim LocPaint() As Short
    Dim LocMidrange() As Short
    Dim LocCorner() As Short
    Dim LocATB() As Short
    Dim Scoring() As Short
    Dim Passing() As Short
    Dim Handling() As Short
    Dim OReb() As Short
    Dim DReb() As Short
    Dim Block() As Short
    Dim Steal() As Short
    Dim Defender() As Short
    Dim Discipline() As Short
    Dim DrawFoul() As Short
    Dim Endurance As Short
    Dim EnduranceMax As Short
    Dim BballIQ() As Short
    Dim FG_RA() As Short
    Dim FG_ITP() As Short
    Dim FG_MID() As Short
    Dim FG_COR() As Short
    Dim FG_ATB() As Short
    Dim FT() As Short
    Dim TimeInjured As Short
    Dim InjuryLength As Short
    Dim DayInjured As Short
    Dim InjuryID As Short
    Dim SubOut As Short
    Dim Credits As Integer
    Dim AllStarStarter As Boolean
    Dim AllStarReserve As Boolean
    Dim RookieStarter As Boolean
    Dim RookieReserve As Boolean
    Dim SophStarter As Boolean
    Dim SophReserve As Boolean
    Dim ThreeContestant As Boolean
    Dim DunkContestant As Boolean
    Dim ThreeScore1 As Short
    Dim ThreeScore2 As Short
    Dim DunkScore1 As Short
    Dim DunkScore2 As Short
    Dim BoomYear As Short
    Dim BustYear As Short
    Dim BreakdownAge As Short
    Dim ContractYears As Short
    Dim ContractYearsLeft As Short
    Dim ContractValue As Integer                                                '6.19
    ''' <summary>
    ''' ContractYear and OptionType both end at index 7, giving eight slots each, so one index can
    ''' address a contract year and its matching option entry.
    ''' </summary>
    Dim ContractYear() As Integer
    Dim OptionType() As Short
    Dim Exception As Boolean
    Dim BirdYears As Short
    Dim LastTeamID As Short
    Dim CanBeExtended As Boolean
    Dim RookieOptionAvailable As Boolean
    Dim RookieOptionTaken As Boolean
    Dim IsRFA As Boolean
    Dim NinetyDayNoTrade As Boolean
    Dim SixtyDayNoTrade As Boolean
    Dim ThirtyDayNoTrade As Boolean
    Dim DaysLeftUntilTradeable As Short
    Dim NotTradeable As Boolean
    Dim TradeBlock As Boolean
    Dim OwnedBy As Short
    Dim RightsHeld As Short
    Dim OnTwoWay As Boolean
    Dim ServiceDays As Short
    Dim CurrentDemand As Integer
    Dim MinimumAccepting As Integer
    Dim YearsDemand As Short
    Dim MinimumYears As Short
    Dim RaiseDemand As Short
    Dim MinimumRaise As Short
    Dim ChancesLeft As Short
    Dim HighPoints As Short
    Dim HighRebounds As Short
    Dim HighAssists As Short
    Dim HighBlocks As Short
    Dim HighSteals As Short
    Dim HallOfFame As Boolean
    Dim PlayerOfGame As Short
    Dim PlayerOfWeek As Short
    Dim PlayerOfMonth As Short
        Dim RookieOfMonth As Short                                                              '6.34
        Dim TitlesWon As Short
    Dim DoubleDoubles As Integer
    Dim TripleDoubles As Integer
    Dim WeekScore As Integer
    Dim WeekG As Short
    Dim MonthScore As Integer
    Dim MonthG As Short
    Dim TC_FT As Short                                      '6.35
    Dim TC_FGD As Short                                     '6.35
    Dim TC_FGI As Short                                     '6.35
    Dim TC_FGJ As Short                                     '6.35
    Dim TC_3PT As Short                                     '6.35
    Dim TC_Agility As Short                                 '6.35
    Dim TC_WeightTrain As Short                             '6.35
    Dim TC_FreeTime As Short                                '6.35
    Dim GamesStored As Short

    ''' <summary>
    ''' Sizes all the arrays of the player record; every index starts at zero and any earlier
    ''' contents are dropped because no Preserve is used.
    ''' </summary>
    Public Sub Initialize()
        ' Bound 2 gives three slots, 0 to 2; the Pref and Loc arrays below use the same bound.
        ReDim Experience(2)
        ' Bound 4 gives five slots, 0 to 4; ScoutedPotential and all the rating arrays from
        ' Scoring through FT share that bound, so one loop from 0 to 4 covers any of them.
        ReDim ScoutedCredits(4)
        ReDim ScoutedPotential(4)
        ReDim PrefPass(2)
        ReDim PrefDriveKick(2)
        ReDim PrefDriveShot(2)
        ReDim PrefPullUp(2)
        ReDim PrefCS(2)
        ReDim PrefPostUp(2)
        ReDim LocPaint(2)
        ReDim LocMidrange(2)
        ReDim LocCorner(2)
        ReDim LocATB(2)
        ReDim Scoring(4)
        ReDim Passing(4)
        ReDim Handling(4)
        ReDim OReb(4)
        ReDim DReb(4)
        ReDim Block(4)
        ReDim Steal(4)
        ReDim Defender(4)
        ReDim Discipline(4)
        ReDim DrawFoul(4)
        ReDim BballIQ(4)
        ReDim FG_RA(4)
        ReDim FG_ITP(4)
        ReDim FG_MID(4)
        ReDim FG_COR(4)
        ReDim FG_ATB(4)
        ReDim FT(4)
        ' Eight slots, 0 to 7, with the same bound used for OptionType and for the contract arrays
        ' of the other structures here.
        ReDim ContractYear(7)
        ReDim OptionType(7)
    End Sub
End Structure

''' <summary>
''' Holds one draft prospect: identity, ranking, position flags, body, personality, the same
''' tendency and rating arrays as Player20_Input, and per-game figures kept as Object. Unlike the
''' player record it has no contract, injury or depth fields.
''' </summary>
Structure Rookie20_Input
    Dim RookieID As Short
    Dim SchoolId As Short                                                              '6.27
    Dim Country As Short
    Dim FirstName As String
    Dim LastName As String
    Dim Photo As String                                                             '5.11.1
    Dim Rank As Short
    Dim LastRank As Short
    Dim EnterDraft As Boolean                                           '6.36
    Dim DepthPG As Boolean
    Dim DepthSG As Boolean
    Dim DepthSF As Boolean
    Dim DepthPF As Boolean
    Dim DepthC As Boolean
    Dim Position As Short
    Dim Age As Short
    ''' <summary>
    ''' A single Short here, not the array that Player20_Input uses.
    ''' </summary>
    Dim Experience As Short
    Dim Height As Short
    Dim Weight As Short
    Dim DisplayHeight As String
    Dim College As String
    Dim Consistency As Short
    Dim Greed As Short
    Dim Loyalty As Short
    Dim PlayForWinner As Short
    Dim PlayingTime As Short
    Dim Personality As Short
    Dim Durability As Short
    Dim WorkEthic As Short
    Dim Popularity As Short
    Dim DunkRate As Short
    Dim RARate As Short
    Dim PrefPass() As Short
    Dim PrefDriveKick() As Short
    Dim PrefDriveShot() As Short
    Dim PrefPullUp() As Short
    Dim PrefCS() As Short
    Dim PrefPostUp() As Short
    Dim LocPaint() As Short
    Dim LocMidrange() As Short
    Dim LocCorner() As Short
    Dim LocATB() As Short
    Dim Scoring() As Short
    Dim Passing() As Short
    Dim Handling() As Short
    Dim OReb() As Short
    Dim DReb() As Short
    Dim Block() As Short
    Dim Steal() As Short
    Dim Defender() As Short
    Dim Discipline() As Short
    Dim DrawFoul() As Short
    Dim BballIQ() As Short
    Dim FG_RA() As Short
    Dim FG_ITP() As Short
    Dim FG_MID() As Short
    Dim FG_COR() As Short
    Dim FG_ATB() As Short
    Dim FT() As Short
    Dim Credits As Integer
        ''' <summary>
        ''' The per-game fields from PPG to FPG are typed Object, so they start as Nothing and can
        ''' hold any boxed value; under Option Strict On they need an explicit conversion before
        ''' arithmetic, and with Option Strict Off they are resolved at run time.
        ''' </summary>
        Dim PPG As Object                                                       '6.34
        Dim RPG As Object
        Dim APG As Object
        Dim SPG As Object
        Dim BPG As Object
        Dim TOPG As Object
        Dim MPG As Object
        Dim FGAPG As Object
        Dim FG3APG As Object
        Dim FGPercent As Object
        Dim FG3Percent As Object
        Dim FTPercent As Object
        Dim FPG As Object

        ''' <summary>
        ''' Sizes the tendency arrays to three slots and the rating arrays to five, the same bounds
        ''' Player20_Input uses, so values can be copied index for index between the two records.
        ''' </summary>
        Public Sub Initialize()
        ReDim PrefPass(2)
        ReDim PrefDriveKick(2)
        ReDim PrefDriveShot(2)
        ReDim PrefPullUp(2)
        ReDim PrefCS(2)
        ReDim PrefPostUp(2)
        ReDim LocPaint(2)
        ReDim LocMidrange(2)
        ReDim LocCorner(2)
        ReDim LocATB(2)
        ReDim Scoring(4)
        ReDim Passing(4)
        ReDim Handling(4)
        ReDim OReb(4)
        ReDim DReb(4)
        ReDim Block(4)
        ReDim Steal(4)
        ReDim Defender(4)
        ReDim Discipline(4)
        ReDim DrawFoul(4)
        ReDim BballIQ(4)
        ReDim FG_RA(4)
        ReDim FG_ITP(4)
        ReDim FG_MID(4)
        ReDim FG_COR(4)
        ReDim FG_ATB(4)
        ReDim FT(4)
    End Sub
End Structure

''' <summary>
''' Holds one free agent's demand and a table of offers. Each offer array is indexed on its first
''' dimension from 0 to 136, so one index picks out a row in every one of them.
''' </summary>
Structure FA20_Input
    Dim PlayerID As Short
    Dim BestOffer As Short
    Dim SalaryDemand As Integer
    Dim YearsDemand As Short
    Dim RFADaysLeft As Short
        Dim DaysAvailable As Short                                                    '6.15
        ''' <summary>
        ''' Two dimensions: the first index picks the row and the second, 0 to 7, picks one of eight
        ''' slots, matching the eight-slot contract arrays elsewhere in this module.
        ''' </summary>
        Dim SalaryOffer(,) As Integer
        Dim OptionOffer(,) As Integer
        Dim TotalSalary() As Integer
        Dim AvgSalary() As Integer
        Dim SalaryYears() As Short
        Dim WillPlayFor() As Short
        Dim Exception() As Boolean
        ''' <summary>
        ''' Allocates the offer tables; ReDim on a two-dimensional array must give both bounds and
        ''' creates every cell at zero or False.
        ''' </summary>
        Public Sub Initialize()
            ' 137 rows by 8 columns gives 1096 Integer cells, and OptionOffer below has the same
            ' shape.
            ReDim SalaryOffer(136, 7)
            ReDim OptionOffer(136, 7)
            ReDim TotalSalary(136)
            ReDim AvgSalary(136)
            ReDim SalaryYears(136)
            ReDim WillPlayFor(136)
            ReDim Exception(136)
        End Sub
    End Structure

    ''' <summary>
    ''' Holds one scheduled game: date, the two sides, final and per-period scores, leaders,
    ''' attendance and flow totals. Scores and counts are Short, so assigning a value above 32767
    ''' raises an OverflowException unless integer overflow checks are turned off.
    ''' </summary>
    Structure Schedule20_Input
    Dim GameDate As Short
    Dim Home As Short
    Dim GameNo As Short
    Dim Visitor As Short
    Dim HomeScore As Short
    Dim VisitorScore As Short
    Dim Attendance As Integer
    Dim POTG As Short
    Dim Promotion As Short
    Dim PlayWatch As Boolean
    Dim HomeHighPointsPlayer As Integer
    Dim HomeHighPoints As Short
    Dim HomeHighAssistsPlayer As Integer
    Dim HomeHighAssists As Short
    Dim HomeHighReboundsPlayer As Integer
    Dim HomeHighRebounds As Short
    Dim VisitorHighPointsPlayer As Integer
    Dim VisitorHighPoints As Short
    Dim VisitorHighAssistsPlayer As Integer
    Dim VisitorHighAssists As Short
    Dim VisitorHighReboundsPlayer As Integer
    Dim VisitorHighRebounds As Short
    Dim HomeQ1 As Short
    Dim HomeQ2 As Short
    Dim HomeQ3 As Short
    Dim HomeQ4 As Short
    Dim HomeQOT As Short
    Dim VisitorQ1 As Short
    Dim VisitorQ2 As Short
    Dim VisitorQ3 As Short
    Dim VisitorQ4 As Short
    Dim VisitorQOT As Short
    ''' <summary>
    ''' HomeInc and VisitorInc share the bound set in Initialize, so index i of one pairs with index
    ''' i of the other.
    ''' </summary>
    Dim HomeInc() As Short
    Dim VisitorInc() As Short
    Dim LeadChanges As Short
    Dim Ties As Short
    Dim HomePointsInPaint As Short
    Dim HomeSecondChancePoints As Short
    Dim HomeFastBreakPoints As Short
    Dim HomeBiggestLead As Short
    Dim VisitorPointsInPaint As Short
    Dim VisitorSecondChancePoints As Short
    Dim VisitorFastBreakPoints As Short
    Dim VisitorBiggestLead As Short

        ''' <summary>
        ''' Both arrays get 17 Short slots, 0 to 16, starting at zero.
        ''' </summary>
        Public Sub Initialize()
            ReDim HomeInc(16)
            ReDim VisitorInc(16)
        End Sub
    End Structure

    ''' <summary>
    ''' Holds one player's totals for a season and team. Counting fields are Integer, while MPG and
    ''' the other average fields are Object.
    ''' </summary>
    Structure Stat20_Input
    Dim SeasonID As Short           '6.5
    Dim Team As String
    Dim PlayerID As Short
    Dim G As Integer        '5.12
    Dim GS As Integer               '6.01
    Dim Minutes As Integer
    ''' <summary>
    ''' Object-typed average fields start as Nothing; code that reads them before they are set must
    ''' allow for that rather than expect zero.
    ''' </summary>
    Dim MPG As Object                                   '6.29 2
    Dim FGA As Integer
    Dim FGM As Integer
    Dim FGPct As Object                                 '6.34
    Dim FTA As Integer
    Dim FTM As Integer
    Dim FTPct As Object                                 '6.34
    Dim FG3PA As Integer
    Dim FG3PM As Integer
    Dim FG3PPct As Object
    Dim Points As Integer
    Dim PPG As Object                                   '6.34
    Dim Assists As Integer
    Dim APG As Object                                   '6.34
    Dim ORebs As Integer
    Dim DRebs As Integer
    Dim ORPG As Object
    Dim DRPG As Object
    Dim RPG As Object                                   '6.34
    Dim Steals As Integer
    Dim SPG As Object                                   '6.34
    Dim Blocks As Integer
    Dim BPG As Object                                   '6.34
    Dim Turnovers As Integer
    Dim TOPG As Object                                  '6.34
    Dim DQ As Short
    Dim DoubleDoubles As Integer
    Dim TripleDoubles As Integer                                                            '6.11
    Dim Ejections As Short
    Dim Fouls As Integer
    ''' <summary>
    ''' FGLocA and FGLocM are sized together in Initialize with the same bound, so each index has
    ''' both a count in FGLocA and a count in FGLocM.
    ''' </summary>
    Dim FGLocA() As Integer
    Dim FGLocM() As Integer
    Dim Touches As Integer                                                          '6.34 Start Players
    Dim OnFloor As Integer
    Dim OffFloor As Integer
    Dim DrivesFaced As Integer
    Dim DrivesStopped As Integer
    Dim ShotsFaced As Integer
    Dim PointsAllowed As Integer
        Dim TOForced As Integer
        Dim Charges As Integer
        Dim Techs As Integer
        ''' <summary>
        ''' Gives FGLocA and FGLocM 17 Integer slots each, 0 to 16.
        ''' </summary>
        Public Sub Initialize()
            ReDim FGLocA(16)
            ReDim FGLocM(16)
        End Sub
    End Structure

    ''' <summary>
    ''' Holds one team: identity, standings, arena and finances, salary cap figures, coach offers,
    ''' roster and depth lists, lineup matrices, playoff and draft state, colours, paths and the TC
    ''' settings. Arrays are sized only by Initialize.
    ''' </summary>
    Structure Team20_Input
    Dim TeamID As Short
    Dim OrigID As Short
    Dim AffilID As Short
    Dim Country As Short
    Dim Overall As Short
    Dim CityName As String
    Dim TeamName As String
    Dim TeamAbbrev As String
    Dim CoachID() As Short
    Dim GMID As Short
    Dim DivisionID As Short
    Dim ConferenceID As Short
    Dim Wins As Short
    Dim Losses As Short
    Dim WinPct As Short
    Dim HomeWins As Short
    Dim HomeLosses As Short
    Dim AwayWins As Short
    Dim AwayLosses As Short
    ''' <summary>
    ''' vsTeamW and vsTeamL share the bound 136 (137 slots each), so index i holds a win count and
    ''' the matching loss count.
    ''' </summary>
    Dim vsTeamW() As Short
        Dim vsTeamL() As Short
        Dim ConfWins As Short
    Dim ConfLosses As Short
    Dim DivWins As Short
    Dim DivLosses As Short
    Dim Arena As String
    Dim Capacity As Integer
    Dim YearBuilt As Short
    Dim ExecutiveSeats As Short
    Dim Cash As Integer
    Dim CityID As Short
    Dim TeamFansPct As Short
    Dim RankLast As Short
    Dim RankCurrent As Short
    Dim TeamSalary As Integer
    Dim TotalCutSalary As Integer
    Dim MLEAmount As Integer
    Dim CutSalary() As Integer
    Dim CapStatus As Integer
    Dim CoachOffering() As Short
    Dim CoachOfferSalary() As Integer
    Dim CoachOfferYears() As Short
    Dim Targets() As Short
        Dim UsedLowException As Boolean
    Dim UsedMidException As Boolean
    Dim OfferedLowException As Boolean              '6.05
    Dim OfferedMidException As Boolean
    Dim NumPlayers As Short
    Dim NumInactive As Short
    Dim HumanOwned As Boolean
    Dim OwnerSpend As Short
    Dim OwnerWin As Short
    Dim OwnerPatience As Short
    Dim OwnerStar As Short
    Dim YearsOwned As Short
    Dim TrainingStaff As Short
    Dim OwnerName As String
    Dim OwnerPhoto As String
    Dim PlanSpend As Short
    Dim PlanWin As Short
    Dim ManageDLRoster As Boolean
    Dim ManageDLLineup As Boolean
    Dim EuroComp As Short
    Dim EuroGroup As String
    Dim PlayoffSeed As Short
    Dim PlayoffWins As Short
    Dim PlayoffLosses As Short
    Dim StillInPlayoffs As Boolean
    Dim DraftRank As Short
    Dim DraftPicks() As Short
    Dim GamesPlayed As Integer
    Dim TotalAttend As Integer
    Dim AvgAttend As Integer
    Dim TeamWins As Integer
    Dim TeamLosses As Integer
    Dim TeamChampionships As Short
    Dim TeamPlayoffs As Short
    Dim DepthChart() As Short
    Dim CurrentPlayers() As Short
    Dim LastYearPlayers() As Short
    ''' <summary>
    ''' SubMatrix and LockedMatrix have the same two-dimensional shape, so a cell in one has a
    ''' matching cell in the other.
    ''' </summary>
    Dim SubMatrix(,) As Short
    Dim LockedMatrix(,) As Short
    Dim DefDepth() As Short
    Dim DefAssign() As Short
        Dim DefMatchup() As Short
        Dim UseCoachSetting As Boolean                                                                      '6.01
        Dim OffPlays() As Short
    Dim OffStrat As Short
    Dim DefM2MStrat As Short
    Dim TwoWayPlayers() As Short
    Dim LogoPath As String
    Dim CourtPath As String
    Dim HomeJerseyPath As String
    Dim AwayJerseyPath As String
    Dim AltJerseyPath As String
    Dim RetiredJerseyPath As String
    Dim JerseyFont As String
    Dim PrimeColor As Integer
    Dim SecondColor As Integer
        Dim HomeNoColor As Integer
        Dim AwayNoColor As Integer
        Dim AltNoColor As Integer
        Dim ScoutRegion() As Short
    Dim TC_Pos_Hdl() As Short                                           '6.35
    Dim TC_Pos_Pass() As Short                                          '6.35
    Dim TC_Pos_Reb() As Short                                           '6.35
    Dim TC_Pos_Def() As Short                                           '6.35
    Dim TC_Pos_Off() As Short                                           '6.35
    Dim TC_Team_Scrimmage As Short                                      '6.35
    Dim TC_Team_Film As Short                                           '6.35
    Dim TC_Team_Running As Short                                        '6.35
    Dim TC_Team_OffSet As Short                                         '6.35
    Dim TC_Team_DefSet As Short                                         '6.35
        Dim TC_Team_Strategy As Short                                       '6.35

        ''' <summary>
        ''' Sizes every team array; any roster, depth or matrix contents already stored are replaced
        ''' by zeros.
        ''' </summary>
        Public Sub Initialize()
        ReDim CoachID(4)
        ' Bound 136 gives 137 slots, the same upper bound used for the offer rows in FA20_Input
        ' and the demand arrays in NonPlayer20_Input.
        ReDim vsTeamW(136)
        ReDim vsTeamL(136)
        ReDim CutSalary(7)
        ReDim CoachOffering(4)
        ReDim CoachOfferSalary(4)
        ReDim CoachOfferYears(4)
        ReDim Targets(50)
        ReDim DraftPicks(6)
        ReDim DepthChart(15)
        ReDim CurrentPlayers(20)
        ReDim LastYearPlayers(20)
        ' Six rows by 27 columns gives 162 Short cells per matrix.
        ReDim SubMatrix(5, 26)
        ReDim LockedMatrix(5, 26)
        ReDim DefDepth(5)
        ReDim DefAssign(5)
        ReDim DefMatchup(5)
        ReDim OffPlays(6)
        ReDim TwoWayPlayers(2)
        ReDim ScoutRegion(12)

        ReDim TC_Pos_Hdl(5)                                                                 '6.35
        ReDim TC_Pos_Pass(5)                                                                '6.35
        ReDim TC_Pos_Reb(5)                                                                 '6.35
        ReDim TC_Pos_Def(5)                                                                 '6.35
        ReDim TC_Pos_Off(5)                                                                 '6.35
    End Sub
End Structure

''' <summary>
''' Holds a team's season totals for itself and its opponents, plus two lineup tables. LineupCombo
''' and LineupStat share the column bound 500, so column j of one pairs with column j of the other.
''' </summary>
Structure TeamStat20_Input
    Dim TeamID As Short
    Dim TeamName As String
    Dim TeamG As Integer
    Dim TeamFGA As Integer
    Dim TeamFGM As Integer
    Dim TeamFTA As Integer
    Dim TeamFTM As Integer
    Dim TeamFG3PA As Integer
    Dim TeamFG3PM As Integer
    Dim TeamPoints As Integer
    Dim TeamAssists As Integer
    Dim TeamOffRebounds As Integer
    Dim TeamDefRebounds As Integer
    Dim TeamSteals As Integer
    Dim TeamBlocks As Integer
    Dim TeamTurnovers As Integer
    Dim OpponentFGA As Integer
    Dim OpponentFGM As Integer
    Dim OpponentFTA As Integer
    Dim OpponentFTM As Integer
    Dim OpponentFG3PA As Integer
    Dim OpponentFG3PM As Integer
    Dim OpponentPoints As Integer
    Dim OpponentAssists As Integer
    Dim OpponentOffRebounds As Integer
    Dim OpponentDefRebounds As Integer
    Dim OpponentSteals As Integer
    Dim OpponentBlocks As Integer
    Dim OpponentTurnovers As Integer
    Dim LineupCombo(,) As Short            '6.04
    ''' <summary>
    ''' Long is a 64-bit integer, so these cells hold far larger totals than the Integer fields
    ''' above.
    ''' </summary>
    Dim LineupStat(,) As Long               '6.04
    Public Sub Initialize()
        ' LineupCombo is 6 by 501 (3006 Short cells) and LineupStat is 21 by 501 (10521 Long
        ' cells), all created at zero.
        ReDim LineupCombo(5, 500)           '5.9
        ReDim LineupStat(20, 500)   '6.04
    End Sub
End Structure

''' <summary>
''' Holds one record category as seven parallel arrays: slot i of FirstName, LastName, dValue,
''' iTeam, iYear, iOpp and iHome together describe one entry, so all seven must be written at the
''' same index.
''' </summary>
Structure TeamRecord20_Input
        Dim ID As Integer
        Dim FirstName() As String
    Dim LastName() As String
    Dim dValue() As Double
    Dim iTeam() As Short
    Dim iYear() As Short
    Dim iOpp() As Short
        Dim iHome() As Short

        ''' <summary>
        ''' Each array gets 32 slots, 0 to 31; the string slots start as Nothing and the numeric
        ''' ones as zero.
        ''' </summary>
        Public Sub Initialize()
            ReDim FirstName(31)
            ReDim LastName(31)                                          '6.34
            ReDim dValue(31)                                            '6.34
            ReDim iTeam(31)                                             '6.34
            ReDim iYear(31)                                             '6.34
            ReDim iOpp(31)                                              '6.34
            ReDim iHome(31)                                             '6.34
        End Sub
    End Structure

    ''' <summary>
    ''' Holds one coach or executive: identity, role flags, coaching and executive history,
    ''' contract, evaluation values, coaching strategy settings and contract demands. History arrays
    ''' have four slots, evaluation arrays three, and demand arrays 137.
    ''' </summary>
    Structure NonPlayer20_Input
    Dim NonPlayerID As Short
    Dim UniqueNPID As Integer
    Dim TeamID As Short
    Dim Country As Short
    Dim Destiny As Short
    Dim CoachLevel As Short
    Dim NPPassword As String
    Dim IsGM As Boolean
    Dim IsCoach As Boolean
    Dim FirstName As String
    Dim LastName As String
    Dim NonPlayerPhoto As String
    Dim CoachStyle As Short
    Dim Age As Short
    Dim Experience() As Short
    Dim Wins() As Short
    Dim Losses() As Short
    Dim Playoffs() As Short
    Dim Titles() As Short
    Dim GMExperience As Short
    Dim GMWinSeasons As Short
    Dim GMPlayoffs As Short
        Dim GMTitles As Short
        Dim ContractYears As Short
        ''' <summary>
        ''' Eight slots after Initialize, the same bound as the contract arrays of Player20_Input.
        ''' </summary>
        Dim ContractYear() As Integer
        Dim Attitude As Short
        Dim FireRating As Short

        Dim IsHuman As Boolean                                              '6.11
        Dim Personality As Short                                        '6.27
    Dim Greed As Short
    Dim EvalOff() As Short
    Dim EvalDef() As Short
    Dim EvalPot() As Short
    Dim DevPlayer() As Short
    Dim Strategy() As Short
    Dim Rotation As Short
    Dim PlayerPref As Short
    Dim FullCtD As Short
    Dim ZoneD As Short
    Dim DefIntesity As Short
    Dim CrashDefReb As Short
    Dim CrashOffReb As Short
    Dim OffPace As Short
    ''' <summary>
    ''' The five demand arrays share the bound 136, so one index reads a demand, its minimum, the
    ''' years wanted, the minimum years and the chances left together.
    ''' </summary>
    Dim CurrentDemand() As Integer
    Dim MinimumAccepting() As Integer
    Dim YearsDemand() As Short
    Dim MinimumYears() As Short
    Dim ChancesLeft() As Short
        ''' <summary>
        ''' Sizes all sixteen arrays of this record; calling it again clears the history, contract
        ''' and demand arrays.
        ''' </summary>
        Public Sub Initialize()
            ReDim Experience(3)
            ReDim Wins(3)
            ReDim Losses(3)
            ReDim Playoffs(3)
            ReDim Titles(3)
            ReDim ContractYear(7)
            ReDim EvalOff(2)
            ReDim EvalDef(2)
            ReDim EvalPot(2)
            ReDim DevPlayer(2)
            ReDim Strategy(2)
            ReDim CurrentDemand(136)
            ReDim MinimumAccepting(136)
            ReDim YearsDemand(136)
            ReDim MinimumYears(136)
            ReDim ChancesLeft(136)
        End Sub
    End Structure

    ''' <summary>
    ''' A flat award entry with no arrays, so it is usable as declared: numbers start at zero and
    ''' strings at Nothing.
    ''' </summary>
    Structure Award20_Input
    Dim AwardId As Short
    Dim PlayerID As Integer
    Dim Season As Short
    Dim Month As Short
    Dim Week As Short
    Dim PlayerName As String
    Dim TeamName As String
    Dim Award As String
End Structure

''' <summary>
''' A flat college entry with no arrays and no Initialize; all counts start at zero.
''' </summary>
Structure College20_Input
        Dim CollegeID As Short
        Dim CollegeName As String
        Dim NickName As String
        Dim Abbrev As String
        Dim CollegeLogo As String
        Dim Region As Short
        Dim NumDrafted As Short
        Dim HighestDrafted As Short
        Dim NumFirstPicks As Short
        Dim NumTopFivePicks As Short
        Dim Prestige As Short
    End Structure

    ''' <summary>
    ''' Holds counts for the main record groups and a Long for unique ids, all starting at zero;
    ''' nothing here ties these counts to array sizes elsewhere.
    ''' </summary>
    Structure Config20_Input
    Dim iAwards As Short
    Dim iPlayers As Short
    Dim iNonPlayers As Short
    Dim iTeams As Short
    Dim iSummerTeams As Short
    Dim iCurrentStats As Short
    Dim iDLeagueStats As Short
    Dim iPlayoffStats As Short
    Dim iInjuries As Short
    Dim iTransactions As Short
    Dim iSuggestions As Short
    Dim iColleges As Short
    Dim iCountries As Short
    Dim iRookies As Short
    Dim iFAs As Short
    Dim lUniquePIDs As Long
End Structure

''' <summary>
''' A four-field game log key with no arrays, usable without initialisation.
''' </summary>
Structure GameLog20_Input
    Dim Home As Short
    Dim Visitor As Short
    Dim GameKey As Integer
    Dim GameType As Short
End Structure

''' <summary>
''' Holds one player's line for one game. Every counting field is Short, so values outside -32768 to
''' 32767 raise an OverflowException when assigned unless integer overflow checks are off.
''' </summary>
Structure GameStat20_Input
    Dim GameDate As Short
    Dim Team As String
    Dim Opponent As String
    Dim GameID As String
    Dim PlayerID As Short
    Dim TeamID As Short
    Dim OpponentID As Short
    Dim HomeID As Short
    Dim VisitorID As Short
    Dim Minutes As Short
    Dim FGA As Short
    Dim FGM As Short
    Dim FTA As Short
    Dim FTM As Short
    Dim FG3PA As Short
    Dim FG3PM As Short
    Dim Points As Short
    Dim Assists As Short
    Dim ORebs As Short
    Dim DRebs As Short
    Dim Steals As Short
    Dim Blocks As Short
    Dim Turnovers As Short
        Dim Fouls As Short
        Dim PlusMinus As Short
        Dim Position As Short
        Dim Starter As Boolean
        Dim Rookie As Boolean
        Dim StartingPosition As Short                       '6.36
    End Structure

    ''' <summary>
    ''' Holds one injury type: its ids, name, maximum time and one Short effect value per area; no
    ''' arrays, so it needs no setup.
    ''' </summary>
    Structure Injury20_Input
    Dim InjuryID As Short
    Dim InjuryName As String
        Dim InjuryCode As Short
    Dim MaxTime As Short
    Dim EffScoring As Short
    Dim EffHandling As Short
    Dim EffPassing As Short
    Dim EffRebounding As Short
    Dim EffDefense As Short
    Dim EffShooting As Short
    Dim EffBlocking As Short
    Dim EffStealing As Short
    Dim EffEndurance As Short
End Structure

''' <summary>
''' A flat suggestion entry made only of numbers, all starting at zero.
''' </summary>
Structure Suggestion20_Input
    Dim SuggestionID As Short
    Dim TeamID As Short
    Dim SuggestedBy As Short
    Dim SuggestedTo As Short
    Dim Player As Integer
    Dim Length As Short
    Dim TimeExpired As Short
End Structure

''' <summary>
''' A flat transaction entry; Action is a string and starts as Nothing until set.
''' </summary>
Structure Transaction20_Input
    Dim Season As Short
    Dim GameDate As Short
    Dim TeamID As Short
    Dim Action As String
End Structure

    ''' <summary>
    ''' Pairs a Long id with a string id; UID starts at zero and UniquePID at Nothing.
    ''' </summary>
    Structure Unique20_Input
        Dim UID As Long
        Dim UniquePID As String
    End Structure

End Module
