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

-- Compta: two organismes, a billing request, four pieces with their CVO (two payment slips, two
-- invoices) to remit to the ATM this year.
USE lordaren;

INSERT IGNORE INTO Organisme (IdOrganisme, LibelleCourt) VALUES ('GDS68', 'GDS du Haut-Rhin'), ('ATMRU', 'ATM Ruminants');

INSERT INTO DemandeFacturation (CodeOrganisme, AnneeComptable, NumeroDemande, Objet, TypeFacture) VALUES
    ('GDS68', YEAR(CURDATE()), 1, 'Cotisations bovines', 'Cotisation');

INSERT INTO BilanCvo (TypePiece, CodeOrganisme, AnneeComptable, DatePiece, LibellePiece, Campagne, IdDemandeFacturation, NumeroTiers, NomTiers) VALUES
    ('B', 'GDS68', YEAR(CURDATE()), MAKEDATE(YEAR(CURDATE()), 20), 'Bordereau 001', YEAR(CURDATE()), NULL, 'FR68001001', 'GAEC DU HAUT RHIN'),
    ('B', 'GDS68', YEAR(CURDATE()), MAKEDATE(YEAR(CURDATE()), 45), 'Bordereau 002', YEAR(CURDATE()), NULL, 'FR68002002', 'EARL DES PRES'),
    ('F', 'GDS68', YEAR(CURDATE()), MAKEDATE(YEAR(CURDATE()), 30), 'Facture 00012', YEAR(CURDATE()), 1, 'FR68001001', 'GAEC DU HAUT RHIN'),
    ('F', 'GDS68', YEAR(CURDATE()), MAKEDATE(YEAR(CURDATE()), 60), 'Facture 00013', YEAR(CURDATE()), 1, 'FR68002002', 'EARL DES PRES');

INSERT INTO BilanCvoLigne (IdBilanCvo, Espece, NombrePieces, Ube, MontantHT, MontantTVA) VALUES
    (1, 'Bovin', 3, 12.50, 45.00, 9.00), (1, 'Ovin', 1, 0.80, 6.00, 1.20),
    (2, 'Bovin', 2, 8.00, 30.00, 6.00),
    (3, 'Caprin', 1, 1.50, 10.00, 2.00),
    (4, 'Bovin', 1, 4.00, 15.00, 3.00);
