-- The example league's owner2.db: coach 2, Pat Gray, without a team.
INSERT INTO CoachNotes VALUES (2, 'Call the Bears about a job.');
INSERT INTO Scouted VALUES (3, 0, 3, 0, 0, 0, 0, 0, 0, 0, 0);
