-- An example league for game.db: two teams, four players, four coaches, with game logs, awards,
-- ratings history and a draft prospect's college seasons.
INSERT INTO League (LeagueName1, LeagueName2, LeagueName3, SaveName1, LeagueLogoPath1, LeagueLoaded, TeamLoaded,
    SeasonID, GameDate, NumTeams, FinanceModel, RatingMode, GameType, LocalMode, IsMPLeague)
VALUES ('Harbor League', 'Harbor Development', 'Harbor College', 'HBL', 'harbor.png', 1, 1, 2021, 200, 2, 0, 0, 1, 0, 0);

INSERT INTO Countries VALUES (1, 'USA', 'usa.png', 1), (2, 'Spain', 'spain.png', 5);
INSERT INTO Colleges VALUES (1, 'Duke', 'duke.png', 2), (2, 'Kansas', 'kansas.png', 3);
INSERT INTO Injuries VALUES (1, 'Sprained Ankle', 1), (2, 'Torn ACL', 3);

-- Colours are OLE colours (red + green * 256 + blue * 65536).
INSERT INTO Teams (TeamID, AffilID, CityName, TeamName, CoachID1, CoachID2, GMID, ManageDLRoster, LogoPath,
    PrimeColor, SecondColor, ScoutRegion1, ScoutRegion2, ScoutRegion3, ScoutRegion5)
VALUES (1, 0, 'Boston', 'Bears', 3, 1, 1, 0, 'bears.png', 128, 16777215, 10, 30, 60, 0),
       (2, 0, 'Denver', 'Pikes', 4, 0, 0, 0, 'pikes.png', 0, 65535, 0, 0, 0, 0);

INSERT INTO NonPlayers VALUES (1, 1, 'Sam', 'Reed', 'fac/sam.png', 2, 1, 70, 60, 80, 0),
    (2, 0, 'Pat', 'Gray', 'pat.png', 0, 1, 50, 50, 50, 1),
    (3, 1, 'Lou', 'Park', 'lou.png', 1, 0, 95, 85, 30, 0),
    (4, 2, 'Dee', 'Ames', 'dee.png', 1, 0, 60, 60, 60, 1);

INSERT INTO Players (PlayerID, TeamID, Country, FirstName, LastName, Photo, UniqueID, Inactive, Position, Age,
    Experience1, JerseyNum, Weight, DisplayHeight, College, DraftRound, DraftPick,
    AttitudeC, AttitudeT, AttitudeO, Motivation, Consistency, Greed, Loyalty, PlayForWinner, PlayingTime,
    Personality, Durability, WorkEthic,
    PrefPass1, PrefDriveKick1, PrefDriveShot1, PrefPullUp1, PrefCS1, PrefPostUp1, LocPaint1, LocMidrange1, LocCorner1, LocATB1,
    Scoring1, Scoring2, Scoring3, Passing1, Passing2, Passing3, Handling1, Handling2, Handling3,
    OReb1, OReb2, OReb3, DReb1, DReb2, DReb3, Block1, Block2, Block3, Steal1, Steal2, Steal3,
    Defender1, Defender2, Defender3, Discipline3, DrawFoul3, Endurance, BballIQ3,
    FG_RA3, FG_ITP3, FG_MID3, FG_COR3, FG_ATB3, FT3, TimeInjured, InjuryID,
    ContractYearsLeft, ContractYear1, ContractYear2, ContractYear3, OptionType3, BirdYears, CanBeExtended,
    RookieOptionAvailable, RookieOptionTaken, IsRFA, RightsHeld,
    HighPoints, HighRebounds, HighAssists, HighBlocks, HighSteals, PlayerOfGame, PlayerOfWeek, PlayerOfMonth,
    RookieOfMonth, TitlesWon, DoubleDoubles, TripleDoubles,
    CareerPoints, CareerAssists, CareerRebounds, CareerSteals, CareerBlocks, RookieID, Strengths, Weaknesses)
VALUES
(1, 1, 1, 'John', 'Smith', 'fac/john.png', 'P0001', 0, 1, 29, 8, 7, 190, '6''3"', 'Duke', 1, 4,
    40.0, 30.0, 30.0, 92.0, 85, 30, 65, 50, 85, 70, 45, 90,
    30, 20, 20, 10, 10, 10, 30, 30, 20, 20,
    85, 88, 84, 82, 85, 80, 78, 80, 76, 40, 42, 38, 55, 57, 50, 20, 22, 18, 81, 82, 79,
    70, 72, 68, 75, 66, 90, 83, 72, 70, 82, 78, 86, 88, 5, 1,
    3, 1500, 1600, 1700, 1, 3, 1, 0, 0, 0, 0,
    48, 12, 15, 3, 6, 20, 4, 2, 1, 1, 40, 3,
    9620, 1980, 2900, 1962, 480, NULL, NULL, NULL),
(2, 2, 2, 'Mike', 'Jones', 'mike.png', 'P0002', 0, 5, 33, 12, 12, 250, '7''0"', 'none', 2, 10,
    30.0, 40.0, 30.0, 75.0, 60, 70, 30, 90, 60, 30, 75, 50,
    10, 10, 30, 10, 10, 30, 60, 20, 10, 10,
    70, 70, 68, 40, 40, 38, 30, 30, 28, 85, 85, 84, 88, 88, 86, 82, 82, 80, 30, 30, 29,
    80, 80, 78, 60, 70, 60, 65, 75, 70, 40, 30, 20, 65, 0, 0,
    0, 900, 0, 0, 0, 2, 0, 0, 0, 1, 0,
    40, 22, 6, 9, 3, 10, 1, 0, 0, 2, 300, 10,
    19700, 1200, 9900, 400, 1960, NULL, NULL, NULL),
(3, 0, 1, 'Tom', 'Lee', 'tom.png', 'P0003', 0, 3, 20, 0, 0, 210, '6''8"', 'Kansas', 0, 0,
    30.0, 30.0, 40.0, 85.0, 50, 40, 50, 60, 70, 85, 70, 35,
    20, 20, 20, 20, 10, 10, 25, 25, 25, 25,
    60, 82, 58, 50, 70, 48, 55, 75, 52, 50, 60, 48, 60, 70, 58, 40, 60, 38, 45, 60, 44,
    55, 75, 52, 50, 55, 80, 50, 60, 50, 55, 50, 50, 70, 0, 0,
    0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0,
    0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0,
    0, 0, 0, 0, 0, 3, 'A smooth wing scorer.', 'Needs to add strength.'),
(4, 1, 1, 'Ray', 'Diaz', 'ray.png', 'P0004', 0, 3, 24, 2, 23, 215, '6''7"', 'Duke', 2, 40,
    30.0, 30.0, 40.0, 80.0, 50, 50, 50, 50, 50, 50, 50, 50,
    20, 20, 20, 20, 10, 10, 25, 25, 25, 25,
    50, 60, 48, 50, 60, 48, 50, 60, 48, 50, 60, 48, 50, 60, 48, 50, 60, 48, 50, 60, 48,
    50, 60, 48, 50, 50, 88, 50, 50, 50, 50, 50, 50, 50, 0, 0,
    2, 800, 850, 0, 0, 1, 0, 1, 0, 0, 0,
    20, 8, 4, 2, 2, 0, 0, 0, 0, 0, 2, 0,
    2400, 300, 1100, 150, 60, NULL, NULL, NULL);

INSERT INTO CurrentStats VALUES (1, 24.5, 6.1, 4.2, 0.3, 1.8), (2, 12.0, 1.5, 9.8, 2.1, 0.4), (3, 0, 0, 0, 0, 0);

INSERT INTO GameStats VALUES (1, 199, 1, 2, 1, 36, 9, 18, 3, 7, 4, 5, 1, 4, 7, 2, 2, 3, 0, 25, 8),
    (1, 244, 1, 2, 1, 20, 6, 11, 2, 5, 0, 0, 0, 3, 4, 1, 1, 2, 0, 14, 0),
    (2, 199, 2, 1, 1, 30, 5, 9, 0, 0, 2, 4, 3, 8, 1, 4, 0, 1, 2, 12, -8),
    (4, 199, 1, 2, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0);

INSERT INTO Awards VALUES ('P0001', 2019, 'John Smith', 'All-Star Game Starter'),
    ('P0001', 2020, 'John Smith', 'All-Star Game Reserve'), ('P0001', 2020, 'John Smith', 'Most Valuable Player'),
    ('P0001', 2018, 'Johnny Smith', 'All-Star Game Reserve');
INSERT INTO Ratings VALUES ('P0001', 2019, 80, 78, 74, 36, 48, 16, 75, 66), ('P0001', 2020, 82, 79, 75, 37, 49, 17, 77, 67);
INSERT INTO Rookies VALUES (3, 'A smooth wing scorer.', 'Needs to add strength.');
INSERT INTO SeasonStats (Key, LeagueID, SeasonID, PlayerID, Team, G, GS, Minutes, MPG, PPG, Points, FGA, FGM, FGPct,
    FTA, FTM, FTPct, FG3PA, FG3PM, FG3PPct, APG, Assists, RPG, DRPG, DRebs, ORPG, ORebs, SPG, Steals, BPG, Blocks,
    TOPG, Turnovers, DQ)
VALUES (1, 3, 2019, 'P0003', 'Kansas', 30, 20, 600, 20.0, 10.0, 300, 250, 110, 0.44, 60, 45, 0.75, 80, 28, 0.35,
    2.0, 60, 5.0, 3.0, 90, 2.0, 60, 1.0, 30, 0.5, 15, 1.5, 45, 0),
       (2, 3, 2020, 'P0003', 'Kansas', 10, 10, 300, 30.0, 5.0, 50, 50, 20, 0.4, 10, 8, 0.8, 20, 5, 0.25,
    3.0, 30, 6.0, 4.0, 40, 2.0, 20, 1.0, 10, 1.0, 10, 2.0, 20, 1);
