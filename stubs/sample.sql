-- Sample rows for the start command, so every screen has something to show. Not used by the tests,
-- which insert their own rows.

USE ede;

INSERT INTO Cheptel (NumCheptel, Nom) VALUES
    ('FR68001001', 'GAEC DU HAUT RHIN'),
    ('FR68002002', 'EARL DES PRES');

INSERT INTO Adhesion (NumCheptel, DateDebut, DateFin, DateCloture) VALUES
    ('FR68001001', '2015-01-01', NULL, '2000-03-31'),
    ('FR68002002', '2018-06-01', NULL, '2000-12-31');

INSERT INTO Bovin (NumBovin, Sexe, Race, DateNaissance, Nom, NumMere, DatePremierVelage) VALUES
    ('FR6800100101', 'F', '56', '2019-02-10', 'MARGUERITE', 'FR6800100001', '2021-03-01'),
    ('FR6800100102', 'M', '56', '2022-05-03', NULL, 'FR6800100101', NULL),
    ('FR6800200201', 'F', '66', '2020-09-15', 'BELLA', NULL, '2022-10-20');

INSERT INTO Presence (NumCheptel, NumBovin, DateEntree, CauseEntree, DateSortie, CauseSortie) VALUES
    ('FR68001001', 'FR6800100101', '2019-02-10', 'N', '2021-06-01', 'V'),
    ('FR68001001', 'FR6800100101', '2022-01-15', 'A', NULL, NULL),
    ('FR68001001', 'FR6800100102', '2022-05-03', 'N', '2023-04-02', 'B'),
    ('FR68002002', 'FR6800200201', '2020-10-01', 'A', NULL, NULL);

-- Statistiques: notification dates (two late movements), sires' breeds, a herd in Ardèche.
USE ede;

UPDATE Presence SET DateNotifEntree = DATE_ADD(DateEntree, INTERVAL 3 DAY),
                    DateNotifSortie = DATE_ADD(DateSortie, INTERVAL 2 DAY);
UPDATE Presence SET DateNotifEntree = DATE_ADD(DateEntree, INTERVAL 15 DAY)
    WHERE NumBovin = 'FR6800100101' AND CauseEntree = 'A';
UPDATE Presence SET DateNotifSortie = DATE_ADD(DateSortie, INTERVAL 12 DAY)
    WHERE NumBovin = 'FR6800100102';

INSERT INTO Filiation (NumBovin, RacePere) VALUES ('FR6800100101', '56'), ('FR6800100102', '38');
