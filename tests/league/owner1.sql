-- The example league's owner1.db: coach 1, Sam Reed, GM of the Boston Bears.
INSERT INTO Emails VALUES (1, 199, 0), (1, 198, 0), (1, 150, 1), (0, 199, 0);
INSERT INTO Calls VALUES (199, 0), (200, 1), (200, 0);
INSERT INTO Scouted VALUES (3, 1, 4, 2000, 55, 50, 52, 59, 44, 38, 52), (1, 0, 3, 0, 0, 0, 0, 0, 0, 0, 0),
    (2, 0, 2, 0, 0, 0, 0, 0, 0, 0, 0), (4, 0, 3, 0, 0, 0, 0, 0, 0, 0, 0);
