-- commish.db (the commissioner's) and ownerN.db (human coach N's) of a league folder.
CREATE TABLE Emails (UserID INTEGER, Day INTEGER, Read INTEGER);
CREATE TABLE Calls (Day INTEGER, Taken INTEGER);
CREATE TABLE CoachNotes (CoachID INTEGER, Notes TEXT);
CREATE TABLE Scouted (
    PlayerID INTEGER, Scouted INTEGER, OrigPotential INTEGER, Potential INTEGER, Scoring INTEGER,
    Passing INTEGER, Handling INTEGER, Rebounding INTEGER, Stealing INTEGER, Blocking INTEGER,
    Defender INTEGER
);
