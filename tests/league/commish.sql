-- The example league's commish.db.
INSERT INTO Emails VALUES (0, 200, 0), (0, 190, 1), (2, 200, 0);
