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
-- invoices) to remit to the ATM this year; the payment slips are GDS68's (see the payment slips below).
USE lordaren;

INSERT IGNORE INTO Organisme (IdOrganisme, LibelleCourt) VALUES ('GDS68', 'GDS du Haut-Rhin'), ('ATMRU', 'ATM Ruminants');

INSERT INTO DemandeFacturation (CodeOrganisme, AnneeComptable, NumeroDemande, Objet, TypeFacture) VALUES
    ('GDS68', YEAR(CURDATE()), 1, 'Cotisations bovines', 'Cotisation');

INSERT INTO BilanCvo (TypePiece, CodeOrganisme, AnneeComptable, DatePiece, LibellePiece, Campagne, IdDemandeFacturation, NumeroTiers, NomTiers, IdFacture, IdBordereau) VALUES
    ('B', 'GDS68', YEAR(CURDATE()), MAKEDATE(YEAR(CURDATE()), 20), 'Bordereau 001', YEAR(CURDATE()), NULL, 'FR68001001', 'GAEC DU HAUT RHIN', NULL, 2),
    ('B', 'GDS68', YEAR(CURDATE()), MAKEDATE(YEAR(CURDATE()), 45), 'Bordereau 002', YEAR(CURDATE()), NULL, 'FR68002002', 'EARL DES PRES', NULL, 3),
    ('F', 'GDS68', YEAR(CURDATE()), MAKEDATE(YEAR(CURDATE()), 30), 'Facture 00012', YEAR(CURDATE()), 1, 'FR68001001', 'GAEC DU HAUT RHIN', 20, NULL),
    ('F', 'GDS68', YEAR(CURDATE()), MAKEDATE(YEAR(CURDATE()), 60), 'Facture 00013', YEAR(CURDATE()), 1, 'FR68002002', 'EARL DES PRES', 21, NULL);


INSERT INTO BilanCvoLigne (IdBilanCvo, Espece, NombrePieces, Ube, MontantHT, MontantTVA) VALUES
    (1, 'Bovin', 3, 12.50, 45.00, 9.00), (1, 'Ovin', 1, 0.80, 6.00, 1.20),
    (2, 'Bovin', 2, 8.00, 30.00, 6.00),
    (3, 'Caprin', 1, 1.50, 10.00, 2.00),
    (4, 'Bovin', 1, 4.00, 15.00, 3.00);

-- Compte tiers: accountings, organismes, holders with unpaid invoices (CL, IPG, CPB), an order.
USE lordaren;

INSERT INTO Comptabilite (IdComptabilite, Libelle, EstComptautise, EstComptabiliteCAAlsace) VALUES
    ('CAA', 'Chambre d''agriculture d''Alsace', 1, 1),
    ('EDE', 'EDE du Bas-Rhin', 1, 0);

INSERT INTO ComptabiliteSync (IdComptabilite, Logiciel, DateSync, Utilisateur) VALUES
    ('CAA', 'MUSE', '2026-11-02 09:15:00', 'J. MEYER'),
    ('CAA', 'MUSE', '2026-12-01 14:30:00', 'S. KLEIN');

INSERT IGNORE INTO Organisme (IdOrganisme, LibelleCourt) VALUES
    ('CAIAE', 'CAIA'), ('CARAE', 'CARA'), ('CRAEL', 'CRA'), ('EDE67', 'CA67'), ('GDS67', 'GDS67');
INSERT INTO Tiers (IdTiers, NumeroTiers, Denomination, Adresse, CodePostal, Commune, Pays, Telephone, CodeOctagri,
                   LienHttpOctagri, NomAgentCL, EstFlaguePasseport, EstActifBovins, EstActifOvins, EstActifCaprins) VALUES
    (1, 'FR67001001', 'GAEC DU RIED', '3 rue des Prés', '67600', 'SELESTAT', 'FRANCE', '03 88 00 00 01', 'E000100001',
     'https://www.octagri.fr/exploitation/E000100001', 'M. SCHMITT', 1, 1, 0, 0),
    (2, 'FR67002002', 'EARL DES VOSGES', '12 route du Col', '67130', 'SCHIRMECK', 'FRANCE', NULL, 'E000200002',
     'https://www.octagri.fr/exploitation/E000200002', NULL, 0, 1, 1, 0),
    (3, 'FR67003003', 'FERME DU KOCHERSBERG', '1 place de l''Eglise', '67370', 'TRUCHTERSHEIM', 'FRANCE', NULL, 'E000300003',
     'https://www.octagri.fr/exploitation/E000300003', 'Mme WEBER', 0, 0, 1, 1);

INSERT INTO Commande (IdCommande, IdTiers, NumeroCommande, DateCommande, Libelle) VALUES
    (1, 2, 'CDE-2026-0042', '2026-03-10', 'Boucles d''identification bovines');
INSERT INTO CommandeLigne (IdCommande, Article, Quantite, PrixUnitaire) VALUES
    (1, 'Paire de boucles bovines électroniques', 20, 3.10),
    (1, 'Frais de port', 1, 8.00);

INSERT INTO Facture (IdFacture, IdTiers, IdOrganisme, TypeFacture, NumeroOrdre, Annee, TypePrestation, Statut, MontantTotal,
                     TotalPaye, DateDernierPaiement, Annule, NumeroTitre, DateTitre, AnneeMoisCL, IdCommande) VALUES
    (1, 1, 'CAIAE', 'IPG', 1201, 2025, 'Identification bovine', 'Titrée', 480.00, 100.00, '2026-02-12', 0, 'T25-0881', '2025-10-15', NULL, NULL),
    (2, 1, 'CRAEL', 'CL', 1202, 2025, 'Contrôle laitier', 'Titrée', 250.50, 0, NULL, 0, 'T25-0912', '2025-11-20', '2025-10', NULL),
    (3, 2, 'EDE67', 'IPG', 1301, 2026, 'Commande de boucles', 'Titrée', 70.00, 0, NULL, 0, 'T26-0107', '2026-04-02', NULL, 1),
    (4, 2, 'GDS67', 'CPB', 1302, 2025, 'Analyses sanitaires', 'Titrée', 120.00, 20.00, '2026-01-05', 0, 'T25-0950', '2025-12-01', NULL, NULL),
    (5, 3, 'CARAE', 'CL', 1401, 2025, 'Contrôle laitier', 'Titrée', 310.00, 0, NULL, 0, 'T25-0700', '2025-06-30', '2025-05', NULL),
    (6, 3, 'CAIAE', 'IPG', 1402, 2025, 'Identification ovine', 'Annulée', 90.00, 0, NULL, 1, 'T25-0701', '2025-06-30', NULL, NULL);
INSERT INTO FactureLigne (IdFacture, Libelle, Quantite, PrixUnitaire) VALUES
    (1, 'Notification des mouvements bovins', 120, 4.00),
    (2, 'Pesées de contrôle laitier', 10, 25.05),
    (3, 'Commande CDE-2026-0042', 1, 70.00),
    (4, 'Analyses de sang', 8, 15.00),
    (5, 'Pesées de contrôle laitier', 10, 31.00);

-- IPG: herd locations and rendering plants (ConsultEqua, MapElevage).
USE ede;
INSERT INTO InfoCheptel (NumCheptel, CodeInsee, Commune, Departement, CoordLambertReference, CoordLambertX, CoordLambertY) VALUES
    ('FR68001001', '68224', 'MULHOUSE', 68, 'Centre du bâtiment principal', '7.3359', '47.7508'),
    ('FR68002002', '68066', 'COLMAR', 68, 'Entrée de l''exploitation', '7.3585', '48.0794');

INSERT INTO EquarissageEtablissement (IdEtablissement, NomEtablissement, NumeroCheptel, SiteWeb, NumeroServeurVocal,
    NumeroAssistance, Notes, NomResponsable, TelephoneResponsable, MailResponsable, EstSifdda, EstAtemax) VALUES
    (1, 'EQUARRISSAGE DE L''EST', 'FR68999001', 'www.equarrissage-est.example', '0800 00 68 68', '03 89 00 00 01',
     'Collecte sous 48 h ouvrées', 'M. MARTIN', '03 89 00 00 02', 'collecte@equarrissage-est.example', TRUE, FALSE),
    (2, 'ATEMAX CENTRE-EST', 'FR68999002', 'atemax.example', '0800 00 67 67', '03 88 00 00 01',
     NULL, 'Mme DURAND', '03 88 00 00 02', 'centre-est@atemax.example', FALSE, TRUE);

INSERT INTO EquarissageCommune (CodeInsee, IdEtablissement, DateDebut, DateFin) VALUES
    ('68224', 1, '2015-01-01', NULL),
    ('68066', 1, '2015-01-01', '2019-12-31'),
    ('68066', 2, '2020-01-01', NULL);

-- Compta: the invoices of the two titles of GDS68 (holders 1 and 2 of the Compte tiers rows).
USE lordaren;
INSERT INTO Facture (IdFacture, IdTiers, IdOrganisme, TypeFacture, NumeroOrdre, Annee, TypePrestation, Statut, MontantTotal, TotalPaye, Annule, NumeroTitre, DateTitre) VALUES
    (20, 1, 'GDS68', 'CPB', 12, YEAR(CURDATE()), 'Cotisation caprine', 'Titrée', 60.00, 0, 0, 'T-00012', MAKEDATE(YEAR(CURDATE()), 30)),
    (21, 2, 'GDS68', 'CPB', 13, YEAR(CURDATE()), 'Cotisation bovine', 'Titrée', 90.00, 40.00, 0, 'T-00013', MAKEDATE(YEAR(CURDATE()), 60));

-- A calf in pension in the first herd (counted by the mode with pensions).
USE ede;
INSERT INTO Bovin (NumBovin, Sexe, Race, DateNaissance, Nom, NumMere, DatePremierVelage) VALUES
    ('FR6800100103', 'M', '66', '2024-11-02', NULL, NULL, NULL);
INSERT INTO Presence (NumCheptel, NumBovin, DateEntree, CauseEntree, DateSortie, CauseSortie, DateNotifEntree) VALUES
    ('FR68001001', 'FR6800100103', '2025-01-10', 'P', NULL, NULL, '2025-01-14');

-- IPG: departments and OCTAGRI anomalies on the holders' herds (VerifCheptelsOctagri).
USE lordaren;
INSERT INTO Departement (Numero, Libelle) VALUES
    (7, 'Ardèche'), (54, 'Meurthe-et-Moselle'), (57, 'Moselle'), (67, 'Bas-Rhin'), (68, 'Haut-Rhin'),
    (88, 'Vosges'), (90, 'Territoire de Belfort');

INSERT INTO CheptelAnoOctagri (NumeroCheptel, DateAnomalie, Categorie, CodeAnomalie, LibelleAnomalie, Statut) VALUES
    ('FR67001001', '2026-11-02', 'Adresse', '012', 'Adresse du détenteur différente de celle de la BDNI', NULL),
    ('FR67002002', '2026-11-05', 'Espèce', '020', 'Espèce ovine déclarée sans animal présent', NULL),
    ('FR67002002', '2026-11-06', 'Adresse', '012', 'Adresse du détenteur différente de celle de la BDNI', 1),
    ('FR67003003', '2026-11-09', 'Détenteur', '031', 'Détenteur inconnu dans OCTAGRI', NULL);

-- Extractions: electronic ear tags ordered by the herds in 2026.
USE ede;
INSERT INTO Cheptel (NumCheptel, Nom) VALUES ('FR68003003', 'SCEA DU RIED');
INSERT INTO InfoCheptel (NumCheptel, CodeInsee, Commune, Departement) VALUES ('FR68003003', '67462', 'SELESTAT', 67);
INSERT INTO CommandeBoucleElec (NumCheptel, DateCommande, NumeroBoucle, TypeBoucle, Technologie) VALUES
    ('FR68001001', '2026-02-03', 'FR6800100110', 'N10', 'HDX'),
    ('FR68001001', '2026-02-03', 'FR6800100111', 'N10', 'HDX'),
    ('FR68001001', '2026-02-03', 'FR6800100112', 'N10', 'FDX'),
    ('FR68001001', '2026-04-20', 'FR6800100101', 'R2', 'HDX'),
    ('FR68002002', '2026-03-11', 'FR6800200210', 'N10', 'FDX'),
    ('FR68002002', '2026-03-11', 'FR6800200211', 'N10', 'FDX'),
    ('FR68002002', '2026-05-28', 'FR6800200201', 'R2', 'FDX'),
    ('FR68003003', '2026-06-02', 'FR6800300301', 'N10', 'HDX'),
    ('FR68003003', '2026-08-19', 'FR6800300302', 'R2', 'HDX');

-- Contrôle laitier: two agents and their hours in 2025 and 2026, with the public holidays.
USE lordaren;

INSERT INTO ControleurLaitier (IdControleur, Nom, Prenom, Zone, DureeJournaliere) VALUES
    (1, 'MEYER', 'Paul', 'Haut-Rhin Sud', 7),
    (2, 'HOFFMANN', 'Anne', 'Haut-Rhin Nord', 3.5);

INSERT INTO ActiviteCL (IdControleur, DateActivite, Duree) VALUES
    (1, '2025-01-15', 150), (1, '2025-02-14', 140), (1, '2025-03-14', 152), (1, '2025-04-15', 140),
    (1, '2025-05-15', 126), (1, '2025-06-16', 140), (1, '2025-07-15', 154), (1, '2025-09-15', 160),
    (1, '2025-10-15', 161), (1, '2025-11-14', 133), (1, '2025-12-15', 147),
    (2, '2025-01-15', 80), (2, '2025-03-14', 70), (2, '2025-06-16', 72.5), (2, '2025-10-15', 75),
    (1, '2026-01-15', 147), (1, '2026-02-16', 140), (1, '2026-03-16', 154), (1, '2026-06-15', 150),
    (1, '2026-11-16', 140), (1, '2026-12-14', 60),
    (2, '2026-02-16', 70), (2, '2026-09-15', 77.5);

INSERT INTO JourFerie (DateFerie, Libelle) VALUES
    ('2025-01-01', 'Jour de l''an'), ('2025-04-21', 'Lundi de Pâques'), ('2025-05-01', 'Fête du travail'),
    ('2025-05-08', 'Victoire 1945'), ('2025-05-29', 'Ascension'), ('2025-06-09', 'Lundi de Pentecôte'),
    ('2025-07-14', 'Fête nationale'), ('2025-08-15', 'Assomption'), ('2025-11-11', 'Armistice'),
    ('2025-12-25', 'Noël'), ('2025-12-26', 'Saint Étienne'),
    ('2026-01-01', 'Jour de l''an'), ('2026-04-06', 'Lundi de Pâques'), ('2026-05-01', 'Fête du travail'),
    ('2026-05-08', 'Victoire 1945'), ('2026-05-14', 'Ascension'), ('2026-05-25', 'Lundi de Pentecôte'),
    ('2026-07-14', 'Fête nationale'), ('2026-11-11', 'Armistice'), ('2026-12-25', 'Noël'),
    ('2026-12-26', 'Saint Étienne');

-- IPG: the stock of movement-document sheets (StockDocCirc): 125 sheets a ream, 7 reams a carton.
USE lordaren;
INSERT INTO ParamDivers (CodeParam, Valeur) VALUES ('DOC_OC_NB_DOC_RAM', '125'), ('DOC_OC_NB_RAM_CARTON', '7');
INSERT INTO MvtDocCirc (CodeTypeOperation, DateOperation, ModeRetrait, NombreDocuments, NumeroTiers, Commentaire) VALUES
    ('L', '2026-09-01 09:00', 0, 1750, NULL, 'Deux cartons de l''imprimeur'),
    ('D', '2026-10-05 10:30', 1, 3, 'FR68001001', NULL),
    ('D', '2026-11-12 14:15', 1, 6, 'FR68002002', 'Envoi par la poste'),
    ('R', '2026-11-20 11:00', 0, 1, 'FR68002002', 'Feuillet non utilisé'),
    ('E', '2026-12-01 16:00', 1, 2, NULL, 'Feuillets abîmés');

-- Gestion cotisation: organismes, their services and prices of this year, a bovine type with two
-- articles and a used ovine type (it has a fee) for the CRAEL; the services of the EDE67 and GDS68,
-- one for each species of their types below (ids 5 to 8).
USE lordaren;

INSERT IGNORE INTO Organisme (IdOrganisme, LibelleCourt) VALUES ('CRAEL', 'Chambre d''agriculture d''Alsace'),
    ('GDS67', 'GDS du Bas-Rhin'), ('ALSVO', 'Alsace Volailles');

INSERT INTO Prestation (CodeOrganisme, CodeTypePrestation, LibellePrestation, DateDebut) VALUES
    ('CRAEL', 'COBO', 'Cotisation bovine', '2004-01-01'), ('CRAEL', 'COBO', 'Identification bovine', '2004-01-01'),
    ('CRAEL', 'COOC', 'Cotisation ovine - caprine', '2004-01-01'), ('ALSVO', 'COVO', 'Cotisation volailles', '2004-01-01'),
    ('EDE67', 'COBO', 'Cotisation bovine', '2004-01-01'), ('EDE67', 'COOC', 'Cotisation ovine - caprine', '2004-01-01'), ('EDE67', 'COVO', 'Cotisation volailles', '2004-01-01'),
    ('GDS68', 'COBO', 'C.V.O bovine', '2004-01-01');

INSERT INTO TarifArticle (CodeOrganisme, LibelleReference, PrixHT, DateDebut, Actif) VALUES
    ('CRAEL', 'Forfait élevage', 25.00, '2004-01-01', 1), ('CRAEL', 'Par bovin', 1.20, '2004-01-01', 1),
    ('CRAEL', 'Par mouvement', 0.50, '2004-01-01', 1), ('ALSVO', 'Forfait volailles', 40.00, '2004-01-01', 1);

INSERT INTO TypeCotisation (Annee, CodeOrganisme, CodeEspece, CodeOrganismePrestation, Libelle, CodeSousTypeCotisation,
                            CodeModeSelection, CodeDepartementSelection, CodePrestation, AvecFactMouvements) VALUES
    (YEAR(CURDATE()), 'CRAEL', 'BO', 'CRAEL', 'Cotisation bovine Haut-Rhin', 'COBO', 'LB', '68', 1, 1),
    (YEAR(CURDATE()), 'CRAEL', 'OC', 'CRAEL', 'Cotisation ovine - caprine', 'COOC', 'DTOC', 'AL', 3, 0);

INSERT INTO TypeCotisationArticle (IdTypeCotisation, CodeModeDecompte, CodeTarifArticle, QuantiteFixe) VALUES
    (1, 'FIXE', 1, 1), (1, 'NBBO', 2, 0);

INSERT INTO Cotisation (IdTypeCotisation) VALUES (2);

-- Compta: an ATM bovine CVO fee type billed by GDS68, and three of its fees whose CVO is unpaid
-- (one turned into a title), to transfer to the ATM.
USE lordaren;
INSERT INTO TypeCotisation (IdTypeCotisation, Annee, CodeOrganisme, CodeEspece, CodeOrganismePrestation, Libelle, CodePrestation) VALUES
    (900, YEAR(CURDATE()), 'ATMRU', 'BO', 'GDS68', 'CVO bovine ATM', 8);
INSERT INTO BilanCvoCotisation (IdTypeCotisation, CodeOrganisme, NumeroOrdre, NumeroTiers, Destinataire, Commune, HasTitre, CvoUbe, CvoHT, CvoTVA) VALUES
    (900, 'GDS68', 101, 'FR68001001', 'GAEC DU HAUT RHIN', 'MULHOUSE', 0, 10.00, 40.00, 8.00),
    (900, 'GDS68', 102, 'FR68002002', 'EARL DES PRES', 'COLMAR', 1, 5.00, 20.00, 4.00),
    (900, 'GDS68', 103, 'FR68001001', 'GAEC DU HAUT RHIN', 'MULHOUSE', 0, 2.00, 8.00, 1.60);

-- Gestion cotisation, bilans and lists: four fees of the CRAEL bovine type and their invoices (one
-- paid and one partly paid last month, one unpaid, one cancelled); the CRAEL covers 67 and 68.
USE lordaren;
INSERT INTO OrganismeDepartement (IdOrganisme, Numero) VALUES ('CRAEL', 67), ('CRAEL', 68);
INSERT INTO Cotisation (IdCotisation, IdTypeCotisation, Departement, CategorieEleveur) VALUES
    (11, 1, 68, 'HCP'), (12, 1, 68, 'CPL'), (13, 1, 67, 'CPV'), (14, 1, 68, 'HCP');
INSERT INTO Facture (IdFacture, IdTiers, IdOrganisme, TypeFacture, NumeroOrdre, Annee, TypePrestation, Statut, MontantTotal,
                     TotalPaye, DateDernierPaiement, Annule, NumeroTitre, DateTitre, IdCotisation) VALUES
    (30, 1, 'CRAEL', 'COT', 2101, YEAR(CURDATE()), 'Cotisation bovine', 'Titrée', 48.00, 48.00, LAST_DAY(CURDATE() - INTERVAL 1 MONTH) - INTERVAL 10 DAY, 0, 'T-02101', MAKEDATE(YEAR(CURDATE()), 20), 11),
    (31, 2, 'CRAEL', 'COT', 2102, YEAR(CURDATE()), 'Cotisation bovine', 'Titrée', 62.40, 0, NULL, 0, 'T-02102', MAKEDATE(YEAR(CURDATE()), 20), 12),
    (32, 3, 'CRAEL', 'COT', 2103, YEAR(CURDATE()), 'Cotisation bovine', 'Titrée', 55.20, 30.00, LAST_DAY(CURDATE() - INTERVAL 1 MONTH) - INTERVAL 5 DAY, 0, 'T-02103', MAKEDATE(YEAR(CURDATE()), 20), 13),
    (33, 1, 'CRAEL', 'COT', 2104, YEAR(CURDATE()), 'Cotisation bovine', 'Annulée', 25.00, 0, NULL, 1, NULL, NULL, 14);
-- Gestion cotisation: a bovine fee of EDE67 for the GAEC DU RIED (2026, figures of 2025), billed
-- by an invoice with its bill printed; the herd's figures each reload button reads; a second fee
-- not titled yet; the type of cotisation, its articles and their tariffs.
USE ede;

INSERT IGNORE INTO Cheptel (NumCheptel, Nom) VALUES ('FR67001001', 'GAEC DU RIED'), ('FR67005005', 'EARL DES PRES');
INSERT INTO AdresseCheptel VALUES
    ('FR67001001', 'F', 'GAEC DU RIED', 'M. et Mme SCHMITT', NULL, '3 rue des Prés', NULL, '67600', 'SELESTAT', 'FRANCE'),
    ('FR67001001', 'C', 'GAEC DU RIED', NULL, 'Bâtiment B', '5 chemin du Moulin', 'BP 12', '67600', 'SELESTAT', 'FRANCE');
INSERT INTO HistoArsoeEdit (NumCheptel, Annee, DateHeureEdition, NombreBovinsValide, NombrePages) VALUES
    ('FR67001001', 2025, '2025-06-30 10:00:00', 78, 3), ('FR67001001', 2025, '2026-01-08 09:30:00', 85, 4);
INSERT INTO StatTypeNotif VALUES ('FR67001001', 2025, 40, 110, 3);
INSERT INTO Boucle (NumBoucle, NumCheptel, TypeBoucle, Technologie, DateLivraison, DatePose) VALUES
    ('FR6700100201', 'FR67001001', '4', 'CONV', '2025-03-01', NULL),
    ('FR6700100202', 'FR67001001', '4', 'CONV', '2025-03-01', NULL),
    ('FR6700100203', 'FR67001001', '4', 'CONV', '2025-03-01', '2025-04-12'),
    ('FR6700100204', 'FR67001001', '4', 'HDX', '2025-05-02', NULL),
    ('FR6700100205', 'FR67001001', '4', 'HDX', '2025-05-02', NULL),
    ('FR6700100206', 'FR67001001', '8', 'CONV', '2025-09-15', NULL);
INSERT INTO ComplementCheptel VALUES ('FR67001001', 'FAIP_VXBOU', 'CRAEL', '2020-01-01', NULL);

USE lordaren;

INSERT INTO MIL_UBE VALUES (2025, 67, '67001001', 0, 0, 0, 0, 0, 0, 60.50, 22.25, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0);
INSERT INTO AboNotifElec VALUES ('FR67001001', 'EEB', 'Est-Elevage bovins', '2024-01-01', NULL);
INSERT INTO Utilisateur (Login, Nom, IsGallebexCalnovel) VALUES ('root', 'Administrateur', TRUE)
    ON DUPLICATE KEY UPDATE IsGallebexCalnovel = TRUE;

INSERT IGNORE INTO Organisme (IdOrganisme, LibelleCourt) VALUES ('EDE67', 'CA67');
INSERT INTO TarifArticle (IdTarifArticle, CodeOrganisme, LibelleReference, PrixHT, DateDebut) VALUES
    (101, 'EDE67', 'Cotisation IPG par bovin', 1.50, '2020-01-01'), (102, 'EDE67', 'C.V.O par UBE bovin', 0.90, '2020-01-01'),
    (103, 'EDE67', 'Boucle de naissance', 0.25, '2020-01-01'), (104, 'EDE67', 'Mouvement notifié sur papier', 0.40, '2020-01-01'),
    (105, 'EDE67', 'Forfait notification électronique', 12.00, '2020-01-01');
INSERT INTO TypeCotisation (IdTypeCotisation, Annee, CodeOrganisme, CodeOrganismePrestation, CodePrestation, CodeEspece, Libelle, CodeModeSelection, CodeDepartementSelection, DateRechercheActifOC) VALUES
    (101, 2026, 'EDE67', 'EDE67', 5, 'BO', 'Cotisation IPG bovins', 'LB', '67', '2025-12-31');
INSERT INTO TypeCotisationArticle (IdTypeCotisation, CodeModeDecompte, CodeTarifArticle, Facultatif) VALUES
    (101, 'LB', 101, 0), (101, 'CVOB', 102, 0), (101, 'BNAI', 103, 0), (101, 'SMVT', 104, 0), (101, 'FIEL', 105, 1);

INSERT INTO Cotisation (IdCotisation, IdTypeCotisation, NumeroTiers, TypeTiers, CodeOrganisme, Annee, TypeFacture, DateValeur,
                        FactureDestinataire1, FactureAdresseVoie, FactureCodePostal, FactureCommune, FacturePays,
                        NombreBovins, NombreMouvementPapier, UbeVache, UbeAutreBovins, AvecCvoBovins, NombreBouclesN98) VALUES
    (101, 101, 'FR67001001', 3, 'EDE67', 2026, 'F', '2026-01-01', 'GAEC DU RIED', '3 rue des Prés', '67600', 'SELESTAT', 'FRANCE',
     80, 35, 55.00, 20.00, 1, 2),
    (102, 101, 'FR67005005', 3, 'EDE67', 2026, 'F', '2026-01-01', 'EARL DES PRES', '8 rue Principale', '67000', 'STRASBOURG', 'FRANCE',
     25, 0, 0, 0, 0, 0);
INSERT INTO CotisationArticle (IdCotisation, CodeModeDecompte, Libelle, Quantite, PrixUnitaire, TauxTva, Facultatif) VALUES
    (101, 'LB', 'Cot. IPG', 80, 1.50, 0.20, 0), (101, 'CVOB', 'C.V.O Bovins', 75, 0.90, 0.20, 0),
    (101, 'BNAI', 'Facturation boucles nais.', 0, 0.25, 0.20, 0), (101, 'SMVT', 'Facturation mouvements', 35, 0.40, 0.20, 0),
    (101, 'FIEL', 'Forfait Notif. Elect.', 1, 12.00, 0.20, 1),
    (102, 'LB', 'Cot. IPG', 25, 1.50, 0.20, 0), (102, 'CVOB', 'C.V.O Bovins', 0, 0.90, 0.20, 0),
    (102, 'BNAI', 'Facturation boucles nais.', 0, 0.25, 0.20, 0), (102, 'SMVT', 'Facturation mouvements', 0, 0.40, 0.20, 0),
    (102, 'FIEL', 'Forfait Notif. Elect.', 1, 12.00, 0.20, 1);
INSERT IGNORE INTO Tiers (NumeroTiers, TypeTiers, Denomination) VALUES ('FR67001001', 3, 'GAEC DU RIED'), ('FR67005005', 3, 'EARL DES PRES');
INSERT INTO Facture (IdTiers, IdOrganisme, TypeFacture, NumeroOrdre, Annee, TypePrestation, Statut, MontantTotal, TotalPaye,
                     Annule, NumeroTitre, DateTitre, IdCotisation)
    SELECT IdTiers, 'EDE67', 'COT', 1501, 2026, 'Cotisation IPG bovins', 'Titrée', 256.20, 0, 0, 'T26-0200', '2026-02-15', 101
    FROM Tiers WHERE NumeroTiers = 'FR67001001'
    UNION ALL SELECT IdTiers, 'EDE67', 'COT', 1502, 2026, 'Cotisation IPG bovins', 'Emise', 59.40, 0, 0, NULL, NULL, 102
    FROM Tiers WHERE NumeroTiers = 'FR67005005';
INSERT INTO EditionFacture (IdFacture, CodeModele, Rang, DateHeureEdition, Libelle)
    SELECT IdFacture, 'BONC', 1, '2026-01-20 08:00:00', 'Bon de cotisation 2026' FROM Facture WHERE IdCotisation = 101;

-- Gestion cotisation, payment slips: the CRAEL's accounting (no cash since 2013) in MUSE from 2011;
-- two more unpaid fees of its bovine type; fee 2102 paid by cheque and validated, waiting for a
-- slip; fee 2103's rest paid by transfer, held by slip 1 of this year (not validated yet).
USE lordaren;
UPDATE Comptabilite SET EstComptabiliteCAQuarelia = 1 WHERE IdComptabilite = 'CAA';
INSERT INTO OrganismeParametre (IdOrganisme, EstGds, IdComptabilite) VALUES ('CRAEL', 0, 'CAA'), ('GDS67', 1, NULL), ('GDS68', 1, NULL);
INSERT INTO OrganismeOptionsComptabilite (IdOrganisme, DateDebut, EstComptabiliteMuse, UsesOctagri) VALUES ('CRAEL', '2011-01-01', 1, 0);
INSERT INTO Cotisation (IdCotisation, IdTypeCotisation, Departement, CategorieEleveur) VALUES (131, 1, 68, 'HCP'), (132, 1, 68, 'CPL');
INSERT INTO Facture (IdFacture, IdTiers, IdOrganisme, TypeFacture, NumeroOrdre, Annee, TypePrestation, Statut, MontantTotal, TotalPaye, Annule, IdCotisation) VALUES
    (131, 3, 'CRAEL', 'COT', 2105, YEAR(CURDATE()), 'Cotisation bovine', 'Emise', 36.00, 0, 0, 131),
    (132, 2, 'CRAEL', 'COT', 2106, YEAR(CURDATE()), 'Cotisation bovine', 'Emise', 41.60, 0, 0, 132);
INSERT INTO Bordereau (IdBordereau, CodeOrganisme, AnneeComptable, NumeroOrdre, DateEmission, IdTypeCotisation, CodeTypeBordereau, Description) VALUES
    (1, 'CRAEL', YEAR(CURDATE()), 1, CURDATE() - INTERVAL 5 DAY, 1, 'V', 'Virements reçus');
UPDATE Facture SET PaiementCodeTypeValidation = 'C', PaiementDateValidation = CURDATE() - INTERVAL 2 DAY, PaiementMontantPayeValidation = 62.40 WHERE IdFacture = 31;
UPDATE Facture SET PaiementCodeTypeValidation = 'V', PaiementDateValidation = CURDATE() - INTERVAL 6 DAY, PaiementMontantPayeValidation = 25.20, IdBordereau = 1 WHERE IdFacture = 32;
-- GDS68's two payment slips of this year (its pieces "B" of the CVO balance), validated: slip 001 holds
-- the payment of fee 901 (holder 1), slip 002 the payments of fees 902 and 903 (holder 2), all paid.
INSERT INTO Bordereau (IdBordereau, CodeOrganisme, AnneeComptable, NumeroOrdre, DateEmission, IdTypeCotisation, CodeTypeBordereau, Description, DateValidation) VALUES
    (2, 'GDS68', YEAR(CURDATE()), 1, MAKEDATE(YEAR(CURDATE()), 20), 900, 'C', 'Chèques de janvier', MAKEDATE(YEAR(CURDATE()), 20)),
    (3, 'GDS68', YEAR(CURDATE()), 2, MAKEDATE(YEAR(CURDATE()), 45), 900, 'V', 'Virements de février', MAKEDATE(YEAR(CURDATE()), 45));
INSERT INTO Cotisation (IdCotisation, IdTypeCotisation, Departement, CategorieEleveur) VALUES (901, 900, 68, 'HCP'), (902, 900, 68, 'HCP'), (903, 900, 68, 'CPL');
INSERT INTO Facture (IdFacture, IdTiers, IdOrganisme, TypeFacture, NumeroOrdre, Annee, TypePrestation, Statut, MontantTotal, TotalPaye, DateDernierPaiement, Annule, IdCotisation,
                     PaiementCodeTypeValidation, PaiementDateValidation, PaiementMontantPayeValidation, IdBordereau) VALUES
    (22, 1, 'GDS68', 'COT', 14, YEAR(CURDATE()), 'CVO bovine ATM', 'Emise', 54.00, 54.00, MAKEDATE(YEAR(CURDATE()), 20), 0, 901, 'C', MAKEDATE(YEAR(CURDATE()), 18), 54.00, 2),
    (23, 2, 'GDS68', 'COT', 15, YEAR(CURDATE()), 'CVO bovine ATM', 'Emise', 36.00, 36.00, MAKEDATE(YEAR(CURDATE()), 45), 0, 902, 'V', MAKEDATE(YEAR(CURDATE()), 43), 36.00, 3),
    (24, 2, 'GDS68', 'COT', 16, YEAR(CURDATE()), 'CVO bovine ATM', 'Emise', 12.00, 12.00, MAKEDATE(YEAR(CURDATE()), 45), 0, 903, 'V', MAKEDATE(YEAR(CURDATE()), 44), 12.00, 3);

-- Checking bovine fees (VerifCotisationMvtBovin, VerifCotisationEffBovin): the IPG type of EDE67 bills
-- movements and knows the electronic notification (discount from 50 % of electronic movements); its
-- fees' movements, the discount of the GAEC DU RIED; the EARL DES PRES had 3 bovines on 2025-12-31.
UPDATE TypeCotisation SET AvecFactMouvements = 1, AvecRemiseNotifElectronique = 1, AvecForfaitNotificationElectronique = 1, TauxMinRemiseNotifElectronique = 50 WHERE IdTypeCotisation = 101;
UPDATE Cotisation SET NombreMouvementElectronique = 12, AvecFactMouvements = 1, AvecRemiseNotifElectronique = 1 WHERE IdCotisation = 101;
INSERT IGNORE INTO ede.Bovin (NumBovin, Sexe, Race, DateNaissance) VALUES
    ('FR6700500501', 'F', '66', '2019-04-02'), ('FR6700500502', 'F', '66', '2021-05-10'), ('FR6700500503', 'M', '66', '2024-02-20');
INSERT INTO ede.Presence (NumCheptel, NumBovin, DateEntree, CauseEntree, DateSortie, CauseSortie) VALUES
    ('FR67005005', 'FR6700500501', '2019-04-02', 'N', NULL, NULL), ('FR67005005', 'FR6700500502', '2021-05-10', 'N', NULL, NULL),
    ('FR67005005', 'FR6700500503', '2024-02-20', 'N', '2026-03-12', 'B');
UPDATE Cotisation SET NombreMouvementPapier = 4, NombreMouvementElectronique = 20 WHERE IdCotisation = 102;

-- Billing the fees: the partly paid invoice of the CRAEL bovine type is already in billing.
USE lordaren;
UPDATE Facture SET DateMiseFacturation = MAKEDATE(YEAR(CURDATE()), 25), DateLimitePaiement = MAKEDATE(YEAR(CURDATE()), 56) WHERE IdFacture = 32;

-- Withdrawing the CVO (RetraitCvoCotisation): the untitled fee of CA67 bills the CVO of 12 UBE.
UPDATE CotisationArticle SET Quantite = 12 WHERE IdCotisation = 102 AND CodeModeDecompte = 'CVOB';

-- One fee's panels (MajCotisation): what the other reload buttons read. A second bovine type of CA67
-- (tags, N98 stock, APCA average with the ASDA shares, CPB) billed to the GAEC DU RIED; a sheep and
-- goat type (censuses, flat CVO, circulation documents, electronic notification) billed to a
-- sheepfold; a poultry type (placements, hardship fund on turkeys) billed to a poultry farm.
USE ede;
INSERT IGNORE INTO Cheptel (NumCheptel, Nom) VALUES ('FR67021021', 'BERGERIE DU HOHWALD'), ('FR67031031', 'AVICULTURE DU RIED');
INSERT INTO Boucle (NumBoucle, NumCheptel, TypeBoucle, Technologie, DateLivraison, DatePose) VALUES
    ('FR6700100207', 'FR67001001', '4', 'FDX', '2025-06-10', NULL), ('FR6700100208', 'FR67001001', '8', 'HDX', '2025-10-02', NULL);
INSERT INTO SuiviApca VALUES ('FR67001001', '2025', 'TBE003', 91.60);
INSERT INTO CheptelAsda VALUES ('FR67001001', '2020-01-01', NULL, 0, 1);
INSERT INTO ContratCpb VALUES ('FR67001001', '56', '2024-01-01', '2026-12-31');
INSERT IGNORE INTO Bovin (NumBovin, Sexe, Race, DateNaissance) VALUES
    ('FR6700100901', 'M', '56', '2025-03-01'), ('FR6700100902', 'F', '56', '2025-04-01'), ('FR6700100903', 'F', '66', '2025-04-01');
INSERT INTO Presence (NumCheptel, NumBovin, DateEntree, CauseEntree) VALUES
    ('FR67001001', 'FR6700100901', '2025-03-01', 'N'), ('FR67001001', 'FR6700100902', '2025-04-01', 'N'), ('FR67001001', 'FR6700100903', '2025-04-01', 'N');
INSERT INTO RecensementOC (NumCheptel, AnneeBdni, OvinsLaitReproducteurs, OvinsViandeReproducteurs, OvinsEngraissesAnneePassee, CaprinsLaitReproducteurs) VALUES
    ('FR67021021', 2024, 60, 20, 30, 10), ('FR67021021', 2026, 150, 40, 60, 12);
INSERT INTO DocumentCircOC VALUES ('DC2025-01', 'FR67021021', '2025-02-01', 'P'), ('DC2025-02', 'FR67021021', '2025-05-01', 'P'),
    ('DC2025-03', 'FR67021021', '2025-06-01', 'E');

USE lordaren;
INSERT INTO AboNotifElec VALUES ('FR67021021', 'EEO', 'Est-Elevage ovins', '2024-01-01', NULL);
INSERT INTO CvoListeVolaille (NumeroTiers, CodeTypeVolaille, DateMiseEnPlace, Quantite) VALUES
    ('FR67031031', 'POUL', '2026-02-01', 12000), ('FR67031031', 'POUL', '2026-06-01', 8000), ('FR67031031', 'DIND', '2026-03-01', 25000);
INSERT INTO TarifArticle (IdTarifArticle, CodeOrganisme, LibelleReference, PrixHT, DateDebut) VALUES
    (106, 'EDE67', 'C.V.O par UBE ovin ou caprin', 0.90, '2020-01-01'), (107, 'EDE67', 'Forfait C.V.O ovins caprins', 10.00, '2020-01-01'),
    (108, 'EDE67', 'C.V.O volailles', 5.00, '2020-01-01'), (109, 'EDE67', 'Caisse coup dur volailles (par 1000)', 2.00, '2020-01-01');
INSERT INTO TypeCotisation (IdTypeCotisation, Annee, CodeOrganisme, CodeOrganismePrestation, CodePrestation, CodeEspece, Libelle, CodeModeSelection, CodeDepartementSelection) VALUES
    (105, 2026, 'EDE67', 'EDE67', 5, 'BO', 'Cotisation GDS et boucles bovins', 'SQ', '67'), (106, 2026, 'EDE67', 'EDE67', 6, 'OC', 'Cotisation ovins caprins', 'LB', '67'),
    (107, 2026, 'EDE67', 'EDE67', 7, 'VO', 'Cotisation volailles', 'LB', '67');
INSERT INTO TypeCotisationArticle (IdTypeCotisation, CodeModeDecompte, CodeTarifArticle) VALUES
    (105, 'SQAV', 101), (105, 'REBO', 103), (105, 'BN98', 103), (105, 'BN10', 103), (105, 'BREB', 103), (105, 'BR2C', 103), (105, 'BR2E', 103),
    (105, 'FICP', 105), (105, 'VXCP', 103),
    (106, 'CVOO', 106), (106, 'CVOC', 106), (106, 'FIRT', 107), (106, 'OCFM', 106), (106, 'DOOC', 104), (106, 'FIEL', 105),
    (107, 'CVOV', 108), (107, 'CDVO', 109);
INSERT INTO TypeCotisationCoupDurVolaille (IdTypeCotisation, TypeVolaille) VALUES (107, 'DIND');
INSERT INTO Cotisation (IdCotisation, IdTypeCotisation, NumeroTiers, TypeTiers, CodeOrganisme, Annee, TypeFacture, DateValeur,
                        FactureDestinataire1, FactureAdresseVoie, FactureCodePostal, FactureCommune, FacturePays, NombreBovins, AvecForfaitCvoOC) VALUES
    (105, 105, 'FR67001001', 3, 'EDE67', 2026, 'F', '2026-01-01', 'GAEC DU RIED', '3 rue des Prés', '67600', 'SELESTAT', 'FRANCE', 80, 0),
    (106, 106, 'FR67021021', 3, 'EDE67', 2026, 'F', '2026-01-01', 'BERGERIE DU HOHWALD', '2 route du Champ du Feu', '67140', 'LE HOHWALD', 'FRANCE', 0, 1),
    (107, 107, 'FR67031031', 3, 'EDE67', 2026, 'F', '2026-01-01', 'AVICULTURE DU RIED', '9 rue du Rhin', '67860', 'RHINAU', 'FRANCE', 0, 0);
INSERT INTO CotisationArticle (IdCotisation, CodeModeDecompte, Libelle, Quantite, PrixUnitaire, TauxTva) VALUES
    (105, 'SQAV', 'Cot. GDS (Part ASDA Verte)', 80, 1.50, 0.20), (105, 'REBO', 'Remboursement N98', 0, 0.25, 0.20),
    (105, 'BN98', 'Facturation boucles N98', 0, 0.25, 0.20), (105, 'BN10', 'Facturation boucles N10', 0, 0.25, 0.20),
    (105, 'BREB', 'Facturation boucles R2', 0, 0.25, 0.20), (105, 'BR2C', 'Facturation boucles R2 Conv.', 0, 0.25, 0.20),
    (105, 'BR2E', 'Facturation boucles R2 Elec.', 0, 0.25, 0.20), (105, 'FICP', 'Cotisation CPB', 1, 12.00, 0.20), (105, 'VXCP', 'Naissances CPB', 0, 0.25, 0.20),
    (106, 'CVOO', 'C.V.O Ovins', 0, 0.90, 0.20), (106, 'CVOC', 'C.V.O Caprins', 0, 0.90, 0.20), (106, 'FIRT', 'C.V.O Forfait', 1, 10.00, 0.20),
    (106, 'OCFM', 'Ovi./Cap. - Part FMSE', 0, 0.90, 0.20), (106, 'DOOC', 'Documents circulation', 0, 0.40, 0.20), (106, 'FIEL', 'Forfait Notif. Elect.', 0, 12.00, 0.20),
    (107, 'CVOV', 'C.V.O Volailles', 1, 5.00, 0.20), (107, 'CDVO', 'Volailles - Coup Dur', 0, 2.00, 0.20);
INSERT IGNORE INTO Tiers (NumeroTiers, TypeTiers, Denomination) VALUES ('FR67021021', 3, 'BERGERIE DU HOHWALD'), ('FR67031031', 3, 'AVICULTURE DU RIED');
INSERT INTO Facture (IdTiers, IdOrganisme, TypeFacture, NumeroOrdre, Annee, TypePrestation, Statut, MontantTotal, TotalPaye, Annule, IdCotisation)
    SELECT t.IdTiers, 'EDE67', 'COT', 1500 + c.IdCotisation, 2026, ty.Libelle, 'Emise',
           (SELECT SUM(ROUND(a.Quantite * a.PrixUnitaire, 2) * (1 + a.TauxTva)) FROM CotisationArticle a WHERE a.IdCotisation = c.IdCotisation), 0, 0, c.IdCotisation
    FROM Cotisation c JOIN Tiers t ON t.NumeroTiers = c.NumeroTiers JOIN TypeCotisation ty ON ty.IdTypeCotisation = c.IdTypeCotisation
    WHERE c.IdCotisation BETWEEN 105 AND 107;

-- Checking bovine fees by herd size: the EARL DU MOULIN has no cattle left, its IPG fee of CA67 is
-- still to cancel.
INSERT IGNORE INTO ede.Cheptel (NumCheptel, Nom) VALUES ('FR67007007', 'EARL DU MOULIN');
USE lordaren;
INSERT INTO Cotisation (IdCotisation, IdTypeCotisation, NumeroTiers, TypeTiers, CodeOrganisme, Annee, TypeFacture, DateValeur,
                        FactureDestinataire1, FactureAdresseVoie, FactureCodePostal, FactureCommune, FacturePays, NombreBovins) VALUES
    (110, 101, 'FR67007007', 3, 'EDE67', 2026, 'F', '2026-01-01', 'EARL DU MOULIN', '1 rue du Moulin', '67230', 'BENFELD', 'FRANCE', 0);
INSERT INTO CotisationArticle (IdCotisation, CodeModeDecompte, Libelle, Quantite, PrixUnitaire, TauxTva) VALUES (110, 'LB', 'Cot. IPG', 0, 1.50, 0.20);
INSERT IGNORE INTO Tiers (NumeroTiers, TypeTiers, Denomination) VALUES ('FR67007007', 3, 'EARL DU MOULIN');
INSERT INTO Facture (IdTiers, IdOrganisme, TypeFacture, NumeroOrdre, Annee, TypePrestation, Statut, MontantTotal, TotalPaye, Annule, IdCotisation)
    SELECT IdTiers, 'EDE67', 'COT', 1610, 2026, 'Cotisation IPG bovins', 'Emise', 0, 0, 0, 110 FROM Tiers WHERE NumeroTiers = 'FR67007007';

-- Optional articles (ValideArticlesFacultatifs): the IPG type of CA67 lets the holder choose its flat fee
-- of electronic notification (FIEL); both its fees subscribe, 1501 bills the flat fee, 1502 does not
-- yet. Fee 1502's figures now give the CVO stored (12 UBE).
USE lordaren;
UPDATE TypeCotisation SET AvecArticleFacultatif = 1 WHERE IdTypeCotisation = 101;
UPDATE Cotisation SET AvecAbonnementNotifElectronique = 1 WHERE IdCotisation IN (101, 102);
UPDATE Cotisation SET AvecCvoBovins = 1, UbeVache = 12 WHERE IdCotisation = 102;
UPDATE CotisationArticle SET AFacturer = 0 WHERE IdCotisation = 102 AND CodeModeDecompte = 'FIEL';
UPDATE Facture SET MontantTotal = 57.96 WHERE IdCotisation = 102;
-- Each fee carries its herd's department, as the extraction writes it (the sample herds have no dairy category: HCP).
UPDATE Cotisation SET Departement = CAST(SUBSTRING(NumeroTiers, 3, 2) AS SIGNED) WHERE NumeroTiers LIKE 'FR__%';
