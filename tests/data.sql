-- The tests' own rows, which the tests that edit and delete work on.
INSERT INTO Player VALUES (101, 'Tess Editor', 30, 180, 75, '1994-06-30', 'Yilan', NULL),
    (102, 'Perry Former', 28, 185, 80, '1996-04-12', 'Pingtung', NULL);
INSERT INTO Perform VALUES ('Summit', 'Tester', 102, '2023-12-02', 2, 3, 4, 1, 8, 3, 2, 0, 1, 2, 3, 4, 1);
