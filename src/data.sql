-- A small sample league: two leagues, four teams that each play one match at home and one away,
-- and two fields that no team uses yet.
INSERT INTO League VALUES ('North'), ('South');
INSERT INTO Field VALUES ('Eastdome'), ('Harbor'), ('Hillside'), ('Riverside'), ('Lakeview'), ('Summit');
INSERT INTO Team VALUES
    ('Bears', 'North', 'Eastdome', '2020-09-01'), ('Eagles', 'North', 'Harbor', '2021-09-01'),
    ('Sharks', 'South', 'Hillside', '2020-10-01'), ('Wolves', 'South', 'Riverside', '2022-10-01');
INSERT INTO Player VALUES
    (1, 'Adam Lee', 24, 190, 85, '2000-01-15', 'Taipei', 'Bears'),
    (2, 'Ben Chen', 27, 208, 110, '1997-05-02', 'Tainan', 'Bears'),
    (3, 'Carl Wu', 22, 200, 95, '2002-03-09', 'Hsinchu', 'Eagles'),
    (4, 'Dan Lin', 29, 193, 88, '1995-11-21', 'Keelung', 'Eagles'),
    (5, 'Eric Hsu', 25, 188, 82, '1999-07-30', 'Taichung', 'Sharks'),
    (6, 'Fred Kao', 31, 211, 115, '1993-02-14', 'Kaohsiung', 'Sharks'),
    (7, 'Gary Tsai', 23, 201, 97, '2001-09-05', 'Hualien', 'Wolves'),
    (8, 'Hank Yang', 26, 195, 90, '1998-12-24', 'Taitung', 'Wolves');
INSERT INTO Role VALUES (1, 'Point Guard'), (2, 'Center'), (3, 'Forward'), (4, 'Shooting Guard'),
    (5, 'Point Guard'), (6, 'Center'), (7, 'Forward'), (8, 'Shooting Guard');
INSERT INTO Match VALUES
    ('Eastdome', 36, 28, 'Bears', 'Eagles', '2024-01-06'), ('Harbor', 34, 13, 'Sharks', 'Eagles', '2024-01-13'),
    ('Hillside', 34, 22, 'Wolves', 'Sharks', '2024-01-20'), ('Riverside', 39, 22, 'Bears', 'Wolves', '2024-01-27');
-- FNAME, RNAME, PID, PLAYDATE, FTM, FTA, THREEPTA, THREEPTM, FGA, FGM, PF, BLK, ST, TURNOVER, AST, REB, OREB
INSERT INTO Perform VALUES
    ('Eastdome', 'Point Guard', 1, '2024-01-06', 4, 5, 6, 2, 10, 5, 2, 0, 2, 3, 7, 3, 1),
    ('Eastdome', 'Center', 2, '2024-01-06', 2, 4, 0, 0, 12, 7, 4, 3, 1, 2, 1, 9, 4),
    ('Eastdome', 'Forward', 3, '2024-01-06', 3, 4, 4, 1, 9, 4, 3, 1, 1, 2, 2, 6, 2),
    ('Eastdome', 'Shooting Guard', 4, '2024-01-06', 1, 2, 7, 3, 6, 2, 1, 0, 0, 3, 3, 2, 0),
    ('Harbor', 'Forward', 3, '2024-01-13', 2, 2, 3, 1, 8, 3, 2, 0, 2, 1, 4, 5, 1),
    ('Harbor', 'Shooting Guard', 4, '2024-01-13', 0, 0, 4, 0, 5, 1, 3, 0, 0, 0, 1, 1, 0),
    ('Harbor', 'Point Guard', 5, '2024-01-13', 5, 6, 5, 2, 9, 4, 1, 0, 3, 2, 8, 2, 0),
    ('Harbor', 'Center', 6, '2024-01-13', 3, 6, 0, 0, 11, 6, 5, 4, 0, 3, 1, 10, 3),
    ('Hillside', 'Point Guard', 5, '2024-01-20', 2, 3, 4, 1, 7, 3, 2, 0, 1, 3, 5, 3, 0),
    ('Hillside', 'Center', 6, '2024-01-20', 1, 2, 0, 0, 10, 5, 3, 2, 1, 1, 0, 8, 2),
    ('Hillside', 'Forward', 7, '2024-01-20', 4, 4, 3, 1, 10, 6, 2, 1, 2, 2, 3, 7, 2),
    ('Hillside', 'Shooting Guard', 8, '2024-01-20', 2, 2, 6, 3, 4, 2, 1, 0, 1, 1, 4, 2, 1),
    ('Riverside', 'Forward', 7, '2024-01-27', 1, 2, 2, 0, 9, 4, 4, 1, 0, 3, 2, 5, 1),
    ('Riverside', 'Shooting Guard', 8, '2024-01-27', 3, 3, 5, 2, 6, 2, 2, 0, 2, 2, 3, 1, 0),
    ('Riverside', 'Point Guard', 1, '2024-01-27', 6, 6, 7, 3, 8, 4, 1, 0, 3, 2, 9, 4, 0),
    ('Riverside', 'Center', 2, '2024-01-27', 4, 5, 0, 0, 10, 6, 3, 2, 0, 1, 2, 11, 3);
