-- game.db of a league folder: the league, its lists and its history. A column is named as the
-- class member it fills; an array member has a column for each element read, named with its index.
CREATE TABLE League (
    LeagueName1 TEXT, LeagueName2 TEXT, LeagueName3 TEXT, SaveName1 TEXT, SaveName2 TEXT,
    SaveName3 TEXT, LeagueLogoPath1 TEXT, LeagueLogoPath2 TEXT, LeagueLogoPath3 TEXT,
    LeagueLoaded INTEGER, TeamLoaded INTEGER, SeasonID INTEGER, GameDate INTEGER, NumTeams INTEGER,
    FinanceModel INTEGER, RatingMode INTEGER, GameType INTEGER, LocalMode INTEGER,
    IsMPLeague INTEGER
);
CREATE TABLE Players (
    PlayerID INTEGER, TeamID INTEGER, Country INTEGER, FirstName TEXT, LastName TEXT, Photo TEXT,
    UniqueID TEXT, Inactive INTEGER, Position INTEGER, Age INTEGER, Experience1 INTEGER,
    Experience2 INTEGER, JerseyNum INTEGER, Weight INTEGER, DisplayHeight TEXT, College TEXT,
    DraftRound INTEGER, DraftPick INTEGER, AttitudeC REAL, AttitudeT REAL, AttitudeO REAL,
    Motivation REAL, Consistency INTEGER, Greed INTEGER, Loyalty INTEGER, PlayForWinner INTEGER,
    PlayingTime INTEGER, Personality INTEGER, Durability INTEGER, WorkEthic INTEGER,
    PrefPass1 INTEGER, PrefDriveKick1 INTEGER, PrefDriveShot1 INTEGER, PrefPullUp1 INTEGER,
    PrefCS1 INTEGER, PrefPostUp1 INTEGER, LocPaint1 INTEGER, LocMidrange1 INTEGER,
    LocCorner1 INTEGER, LocATB1 INTEGER, Scoring1 INTEGER, Scoring2 INTEGER, Scoring3 INTEGER,
    Passing1 INTEGER, Passing2 INTEGER, Passing3 INTEGER, Handling1 INTEGER, Handling2 INTEGER,
    Handling3 INTEGER, OReb1 INTEGER, OReb2 INTEGER, OReb3 INTEGER, DReb1 INTEGER, DReb2 INTEGER,
    DReb3 INTEGER, Block1 INTEGER, Block2 INTEGER, Block3 INTEGER, Steal1 INTEGER, Steal2 INTEGER,
    Steal3 INTEGER, Defender1 INTEGER, Defender2 INTEGER, Defender3 INTEGER, Discipline3 INTEGER,
    DrawFoul3 INTEGER, Endurance INTEGER, BballIQ3 INTEGER, FG_RA3 INTEGER, FG_ITP3 INTEGER,
    FG_MID3 INTEGER, FG_COR3 INTEGER, FG_ATB3 INTEGER, FT3 INTEGER, TimeInjured INTEGER,
    InjuryID INTEGER, ContractYearsLeft INTEGER, ContractYear1 INTEGER, ContractYear2 INTEGER,
    ContractYear3 INTEGER, ContractYear4 INTEGER, ContractYear5 INTEGER, OptionType1 INTEGER,
    OptionType2 INTEGER, OptionType3 INTEGER, OptionType4 INTEGER, OptionType5 INTEGER,
    BirdYears INTEGER, CanBeExtended INTEGER, RookieOptionAvailable INTEGER,
    RookieOptionTaken INTEGER, IsRFA INTEGER, RightsHeld INTEGER, HighPoints INTEGER,
    HighRebounds INTEGER, HighAssists INTEGER, HighBlocks INTEGER, HighSteals INTEGER,
    PlayerOfGame INTEGER, PlayerOfWeek INTEGER, PlayerOfMonth INTEGER, RookieOfMonth INTEGER,
    TitlesWon INTEGER, DoubleDoubles INTEGER, TripleDoubles INTEGER, CareerPoints INTEGER,
    CareerAssists INTEGER, CareerRebounds INTEGER, CareerSteals INTEGER, CareerBlocks INTEGER,
    RookieID INTEGER, Strengths TEXT, Weaknesses TEXT
);
CREATE TABLE Teams (
    TeamID INTEGER, AffilID INTEGER, CityName TEXT, TeamName TEXT, CoachID1 INTEGER,
    CoachID2 INTEGER, CoachID3 INTEGER, CoachID4 INTEGER, GMID INTEGER, ManageDLRoster INTEGER,
    LogoPath TEXT, PrimeColor INTEGER, SecondColor INTEGER, ScoutRegion1 INTEGER,
    ScoutRegion2 INTEGER, ScoutRegion3 INTEGER, ScoutRegion4 INTEGER, ScoutRegion5 INTEGER,
    ScoutRegion6 INTEGER, ScoutRegion7 INTEGER, ScoutRegion8 INTEGER, ScoutRegion9 INTEGER,
    ScoutRegion10 INTEGER, ScoutRegion11 INTEGER, ScoutRegion12 INTEGER
);
CREATE TABLE NonPlayers (
    NonPlayerID INTEGER, TeamID INTEGER, FirstName TEXT, LastName TEXT, NonPlayerPhoto TEXT,
    CoachStyle INTEGER, IsHuman INTEGER, EvalOff1 INTEGER, EvalDef1 INTEGER, EvalPot1 INTEGER,
    Gender INTEGER
);
CREATE TABLE Countries (CountryID INTEGER, CountryName TEXT, CollegeLogo TEXT, Region INTEGER);
CREATE TABLE Colleges (CollegeID INTEGER, CollegeName TEXT, CollegeLogo TEXT, Region INTEGER);
CREATE TABLE Injuries (InjuryID INTEGER, InjuryName TEXT, InjuryCode INTEGER);
CREATE TABLE CurrentStats (PlayerID INTEGER, PPG REAL, APG REAL, RPG REAL, BPG REAL, SPG REAL);
CREATE TABLE DLeagueStats (PlayerID INTEGER, PPG REAL, APG REAL, RPG REAL, BPG REAL, SPG REAL);
CREATE TABLE GameStats (
    PlayerID INTEGER, GameDate INTEGER, TeamID INTEGER, OpponentID INTEGER, Starter INTEGER,
    Minutes INTEGER, FGM INTEGER, FGA INTEGER, FG3PM INTEGER, FG3PA INTEGER, FTM INTEGER,
    FTA INTEGER, ORebs INTEGER, DRebs INTEGER, Assists INTEGER, Fouls INTEGER, Steals INTEGER,
    Turnovers INTEGER, Blocks INTEGER, Points INTEGER, PlusMinus INTEGER
);
CREATE TABLE Awards (PlayerID TEXT, Season INTEGER, PlayerName TEXT, AwardName TEXT);
CREATE TABLE Ratings (
    PlayerID TEXT, SeasonID INTEGER, Scoring INTEGER, Passing INTEGER, Handling INTEGER,
    OReb INTEGER, DReb INTEGER, Block INTEGER, Steal INTEGER, Defender INTEGER
);
CREATE TABLE Rookies (RookieID INTEGER, Strengths TEXT, Weaknesses TEXT);
CREATE TABLE SeasonStats (
    Key INTEGER, LeagueID INTEGER, SeasonID INTEGER, PlayerID TEXT, Team TEXT, G INTEGER,
    GS INTEGER, Minutes INTEGER, MPG REAL, PPG REAL, Points INTEGER, FGA INTEGER, FGM INTEGER,
    FGPct REAL, FTA INTEGER, FTM INTEGER, FTPct REAL, FG3PA INTEGER, FG3PM INTEGER, FG3PPct REAL,
    APG REAL, Assists INTEGER, RPG REAL, DRPG REAL, DRebs INTEGER, ORPG REAL, ORebs INTEGER,
    SPG REAL, Steals INTEGER, BPG REAL, Blocks INTEGER, TOPG REAL, Turnovers INTEGER, DQ INTEGER
);
