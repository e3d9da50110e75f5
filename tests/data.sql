-- The tests' own rows: players and a game that the tests edit and delete, and a player with no game.
INSERT INTO Player VALUES (101, 'Tess Editor', 30, 180, 75, '1994-06-30', 'Yilan', NULL),
    (102, 'Perry Former', 28, 185, 80, '1996-04-12', 'Pingtung', NULL),
    (103, 'Sam Bench', 19, 190, 85, '2005-02-01', 'Hsinchu', 'Bears');
INSERT INTO Perform VALUES ('Summit', 'Tester', 102, '2023-12-02', 2, 3, 4, 1, 8, 3, 2, 0, 1, 2, 3, 4, 1);
