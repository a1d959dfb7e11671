-- The program's databases on MariaDB (in place of SQL Server): `lordaren` for the program's own
-- objects, `ede` for herds, memberships and animal movements. Loading this file starts them empty.

DROP DATABASE IF EXISTS ede;
CREATE DATABASE ede CHARACTER SET utf8mb4;
DROP DATABASE IF EXISTS lordaren;
CREATE DATABASE lordaren CHARACTER SET utf8mb4;

-- ---------------------------------------------------------------------------------------------
-- EDE: herds, their memberships, animals and their presence periods in a herd.
-- ---------------------------------------------------------------------------------------------
USE ede;

CREATE TABLE Cheptel (
    NumCheptel  VARCHAR(12)  NOT NULL PRIMARY KEY,
    Nom         VARCHAR(100) NOT NULL
);

-- A herd's membership: from DateDebut to DateFin (open when null); DateCloture gives the day and
-- month of the herd's yearly closing.
CREATE TABLE Adhesion (
    IdAdhesion  INT          NOT NULL AUTO_INCREMENT PRIMARY KEY,
    NumCheptel  VARCHAR(12)  NOT NULL REFERENCES Cheptel (NumCheptel),
    DateDebut   DATE         NOT NULL,
    DateFin     DATE         NULL,
    DateCloture DATE         NOT NULL
);

CREATE TABLE Bovin (
    NumBovin          VARCHAR(14) NOT NULL PRIMARY KEY,
    Sexe              CHAR(1)     NOT NULL,
    Race              VARCHAR(4)  NOT NULL,
    DateNaissance     DATE        NOT NULL,
    Nom               VARCHAR(50) NULL,
    NumMere           VARCHAR(14) NULL,
    DatePremierVelage DATE        NULL
);

-- One stay of an animal in a herd: entered on DateEntree, left on DateSortie (null while present).
CREATE TABLE Presence (
    IdPresence  INT         NOT NULL AUTO_INCREMENT PRIMARY KEY,
    NumCheptel  VARCHAR(12) NOT NULL REFERENCES Cheptel (NumCheptel),
    NumBovin    VARCHAR(14) NOT NULL REFERENCES Bovin (NumBovin),
    DateEntree  DATE        NOT NULL,
    CauseEntree CHAR(1)     NOT NULL,
    DateSortie  DATE        NULL,
    CauseSortie CHAR(1)     NULL
);

DELIMITER //

-- The herds that are members on DtRech, with their closing date.
CREATE PROCEDURE sp_ECOSCP_Adherents(IN DtRech DATETIME)
BEGIN
    SELECT a.NumCheptel, a.DateCloture
    FROM Adhesion a
    WHERE a.DateDebut <= DtRech AND (a.DateFin IS NULL OR a.DateFin >= DtRech)
    ORDER BY a.NumCheptel;
END //

-- The stays of animals in herd Cheptel that overlap FromDate .. ToDate, one row per stay; ToDate is
-- the closing date the herd is extracted up to.
CREATE PROCEDURE sp_ECOSCP_ExtractPeriode(IN Cheptel VARCHAR(12), IN FromDate DATETIME, IN ToDate DATETIME)
BEGIN
    SELECT p.NumCheptel AS CHEPTEL, b.NumBovin AS BOVIN, b.Sexe AS SEXE, b.Race AS RACE,
           b.DateNaissance AS TDNAIS, p.DateEntree AS TDENTREE, p.CauseEntree AS CAUSEE,
           p.DateSortie AS TDSORTIE, p.CauseSortie AS CAUSES, b.Nom AS NOM, b.NumMere AS NUMMERE,
           b.DatePremierVelage AS TDPREMVEL, DATE(ToDate) AS DtCloture
    FROM Presence p
    JOIN Bovin b ON b.NumBovin = p.NumBovin
    WHERE p.NumCheptel = Cheptel
      AND p.DateEntree <= ToDate
      AND (p.DateSortie IS NULL OR p.DateSortie >= FromDate)
    ORDER BY b.NumBovin, p.DateEntree;
END //

DELIMITER ;

-- ---------------------------------------------------------------------------------------------
-- EDE, Statistiques: the causes of movements, the dates the movements were notified (late
-- declarations) and the breed type of each animal's sire.
-- ---------------------------------------------------------------------------------------------
USE ede;

CREATE TABLE CauseEntree (
    Code    CHAR(1)     NOT NULL PRIMARY KEY,
    Libelle VARCHAR(50) NOT NULL
);

CREATE TABLE CauseSortie (
    Code    CHAR(1)     NOT NULL PRIMARY KEY,
    Libelle VARCHAR(50) NOT NULL
);

INSERT INTO CauseEntree (Code, Libelle) VALUES
    ('N', 'Naissance'), ('A', 'Achat'), ('P', 'Prêt ou pension'), ('I', 'Importation');
INSERT INTO CauseSortie (Code, Libelle) VALUES
    ('B', 'Boucherie'), ('C', 'Auto-consommation'), ('E', 'Exportation'), ('H', 'Prêt ou pension'),
    ('M', 'Mort'), ('V', 'Vente');

ALTER TABLE Presence ADD DateNotifEntree DATE NULL, ADD DateNotifSortie DATE NULL;

CREATE TABLE Filiation (
    NumBovin VARCHAR(14) NOT NULL PRIMARY KEY,
    RacePere VARCHAR(4)  NULL
);

-- ---------------------------------------------------------------------------------------------
-- Statistiques: herd counts by category (modes, categories, the counts computed and the animals
-- counted in each) and the UBE figures imported from GEREMIE.
-- ---------------------------------------------------------------------------------------------
USE lordaren;

-- AvecPensions: animals entered in pension (entry cause P) are counted too.
CREATE TABLE ModeExtractionEffectif (
    IdModeExtraction      VARCHAR(10) NOT NULL PRIMARY KEY,
    LibelleModeExtraction VARCHAR(60) NOT NULL,
    AvecPensions          TINYINT(1)  NOT NULL
);

INSERT INTO ModeExtractionEffectif VALUES
    ('STD', 'Bovins du cheptel (hors pensions)', 0),
    ('PENSION', 'Bovins du cheptel et en pension', 1);

-- An animal falls in the first category (by Ordre) of its sex (or of both when Sexe is null) whose
-- age range, in whole months at the count's date, holds its age: AgeMinMois <= age < AgeMaxMois.
CREATE TABLE CategorieEffectif (
    CodeCategorie VARCHAR(4)  NOT NULL PRIMARY KEY,
    NomLong       VARCHAR(60) NOT NULL,
    Sexe          CHAR(1)     NULL,
    AgeMinMois    INT         NOT NULL,
    AgeMaxMois    INT         NULL,
    Ordre         INT         NOT NULL
);

INSERT INTO CategorieEffectif VALUES
    ('VE', 'Veaux de moins de 6 mois', NULL, 0, 6, 1),
    ('F1', 'Femelles de 6 à 12 mois', 'F', 6, 12, 2),
    ('F2', 'Génisses de 12 à 24 mois', 'F', 12, 24, 3),
    ('VA', 'Vaches de 24 mois et plus', 'F', 24, NULL, 4),
    ('M1', 'Mâles de 6 à 12 mois', 'M', 6, 12, 5),
    ('M2', 'Mâles de 12 mois et plus', 'M', 12, NULL, 6);

CREATE TABLE Effectif (
    IdEffectif       INT         NOT NULL AUTO_INCREMENT PRIMARY KEY,
    NumCheptel       VARCHAR(12) NOT NULL,
    DateEffectif     DATE        NOT NULL,
    IdModeExtraction VARCHAR(10) NOT NULL REFERENCES ModeExtractionEffectif (IdModeExtraction),
    DateExtraction   DATETIME    NOT NULL,
    NombreBovins     INT         NOT NULL,
    UNIQUE (NumCheptel, DateEffectif, IdModeExtraction)
);

-- The animals counted, as they were when the count was computed.
CREATE TABLE EffectifBovin (
    IdEffectif    INT         NOT NULL REFERENCES Effectif (IdEffectif),
    NumBovin      VARCHAR(14) NOT NULL,
    CodeCategorie VARCHAR(4)  NOT NULL,
    Sexe          CHAR(1)     NOT NULL,
    DateNaissance DATE        NOT NULL,
    RacePere      VARCHAR(4)  NULL,
    RaceMere      VARCHAR(4)  NULL,
    Race          VARCHAR(4)  NOT NULL,
    CauseEntree   CHAR(1)     NOT NULL,
    PRIMARY KEY (IdEffectif, NumBovin)
);

-- UBE figures of a herd for a year, as GEREMIE computed them.
CREATE TABLE MIL_UBE (
    Annee                      INT           NOT NULL,
    Departement                INT           NOT NULL,
    NumeroCheptel              VARCHAR(8)    NOT NULL,
    CotisationBovine           DECIMAL(12,2) NOT NULL,
    CotisationOvine            DECIMAL(12,2) NOT NULL,
    CotisationCaprine          DECIMAL(12,2) NOT NULL,
    NombreJoursVache           INT           NOT NULL,
    NombreJoursGenisse         INT           NOT NULL,
    NombreJoursMale            INT           NOT NULL,
    UbeVache                   DECIMAL(12,2) NOT NULL,
    UbeAutresBovins            DECIMAL(12,2) NOT NULL,
    NombreOvinsLait            INT           NOT NULL,
    NombreOvinsViande          INT           NOT NULL,
    NombreOvinsEngraissement   INT           NOT NULL,
    UbeOvinsReproducteurs      DECIMAL(12,2) NOT NULL,
    UbeOvinsEngraissement      DECIMAL(12,2) NOT NULL,
    NombreCaprinsLait          INT           NOT NULL,
    NombreCaprinsViande        INT           NOT NULL,
    NombreCaprinsEngraissement INT           NOT NULL,
    UbeCaprinsReproducteurs    DECIMAL(12,2) NOT NULL,
    UbeCaprinsEngraissement    DECIMAL(12,2) NOT NULL,
    PRIMARY KEY (Annee, Departement, NumeroCheptel)
);

-- ---------------------------------------------------------------------------------------------
-- Compte tiers (unpaid accounts): accountings and their sync log, holders (tiers), their invoices
-- (of the organismes, see Compta below) with lines, and the orders that invoices bill.
-- ---------------------------------------------------------------------------------------------
USE lordaren;

CREATE TABLE Comptabilite (
    IdComptabilite          VARCHAR(10)  NOT NULL PRIMARY KEY,
    Libelle                 VARCHAR(100) NOT NULL,
    EstComptautise          TINYINT(1)   NOT NULL DEFAULT 1,
    EstComptabiliteCAAlsace TINYINT(1)   NOT NULL DEFAULT 0
);

-- One file that an accounting software (Logiciel, e.g. MUSE) sent and that a user integrated.
CREATE TABLE ComptabiliteSync (
    IdSync         INT          NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdComptabilite VARCHAR(10)  NOT NULL REFERENCES Comptabilite (IdComptabilite),
    Logiciel       VARCHAR(20)  NOT NULL,
    DateSync       DATETIME     NOT NULL,
    Utilisateur    VARCHAR(50)  NOT NULL
);

-- A holder: TypeTiers 1 breeder, 2 service group; NomAgentCL is set for herds in milk recording.
CREATE TABLE Tiers (
    IdTiers               INT          NOT NULL AUTO_INCREMENT PRIMARY KEY,
    NumeroTiers           VARCHAR(12)  NOT NULL UNIQUE,
    TypeTiers             INT          NOT NULL DEFAULT 1,
    Denomination          VARCHAR(100) NOT NULL,
    Adresse               VARCHAR(100) NULL,
    CodePostal            VARCHAR(10)  NULL,
    Commune               VARCHAR(60)  NULL,
    Pays                  VARCHAR(40)  NULL,
    Telephone             VARCHAR(20)  NULL,
    Fax                   VARCHAR(20)  NULL,
    CodeOctagri           VARCHAR(12)  NULL,
    LienHttpOctagri       VARCHAR(200) NULL,
    NomAgentCL            VARCHAR(60)  NULL,
    EstFlaguePasseport    TINYINT(1)   NOT NULL DEFAULT 0,
    EstActifBovins        TINYINT(1)   NOT NULL DEFAULT 0,
    EstActifOvins         TINYINT(1)   NOT NULL DEFAULT 0,
    EstActifCaprins       TINYINT(1)   NOT NULL DEFAULT 0,
    EstActifPorcins       TINYINT(1)   NOT NULL DEFAULT 0,
    EstActifVolailleLapin TINYINT(1)   NOT NULL DEFAULT 0
);

CREATE TABLE Commande (
    IdCommande     INT          NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdTiers        INT          NOT NULL REFERENCES Tiers (IdTiers),
    NumeroCommande VARCHAR(20)  NOT NULL,
    DateCommande   DATE         NOT NULL,
    Libelle        VARCHAR(100) NOT NULL
);

CREATE TABLE CommandeLigne (
    IdLigne      INT           NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdCommande   INT           NOT NULL REFERENCES Commande (IdCommande),
    Article      VARCHAR(100)  NOT NULL,
    Quantite     DECIMAL(10,2) NOT NULL,
    PrixUnitaire DECIMAL(10,2) NOT NULL
);

-- An invoice; TypeFacture CL, IPG, CPB...; the title (NumeroTitre, DateTitre) is the demand for
-- payment; IdCommande / IdCotisation name what it bills, when it bills an order or a cotisation.
CREATE TABLE Facture (
    IdFacture           INT           NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdTiers             INT           NOT NULL REFERENCES Tiers (IdTiers),
    IdOrganisme         VARCHAR(10)   NOT NULL,
    TypeFacture         VARCHAR(5)    NOT NULL,
    NumeroOrdre         INT           NOT NULL,
    Annee               INT           NOT NULL,
    TypePrestation      VARCHAR(60)   NOT NULL,
    Statut              VARCHAR(20)   NOT NULL,
    MontantTotal        DECIMAL(12,2) NOT NULL,
    TotalPaye           DECIMAL(12,2) NOT NULL DEFAULT 0,
    DateDernierPaiement DATE          NULL,
    Annule              TINYINT(1)    NOT NULL DEFAULT 0,
    NumeroTitre         VARCHAR(20)   NULL,
    DateTitre           DATE          NULL,
    AnneeMoisCL         VARCHAR(7)    NULL,
    IdCommande          INT           NULL REFERENCES Commande (IdCommande),
    IdCotisation        INT           NULL
);

CREATE TABLE FactureLigne (
    IdLigne      INT           NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdFacture    INT           NOT NULL REFERENCES Facture (IdFacture),
    Libelle      VARCHAR(100)  NOT NULL,
    Quantite     DECIMAL(10,2) NOT NULL,
    PrixUnitaire DECIMAL(10,2) NOT NULL
);

-- ---------------------------------------------------------------------------------------------
-- Compta: ATM remittance slips and debt-transfer slips. The organismes, the billing requests, the
-- CVO balance of each accounting piece (payment slip "B", IdBordereau, or invoice/title "F", IdFacture)
-- by species, and the CVO part of each fee, with the slip that holds each one.
-- ---------------------------------------------------------------------------------------------
USE lordaren;

CREATE TABLE IF NOT EXISTS Organisme (
    IdOrganisme  VARCHAR(10)  NOT NULL PRIMARY KEY,
    LibelleCourt VARCHAR(100) NOT NULL
);

CREATE TABLE DemandeFacturation (
    IdDemandeFacturation INT          NOT NULL AUTO_INCREMENT PRIMARY KEY,
    CodeOrganisme        VARCHAR(10)  NOT NULL,
    AnneeComptable       INT          NOT NULL,
    NumeroDemande        INT          NOT NULL,
    Objet                VARCHAR(100) NOT NULL,
    TypeFacture          VARCHAR(50)  NOT NULL
);

CREATE TABLE BordereauAtm (
    IdBordereauAtm    INT          NOT NULL AUTO_INCREMENT PRIMARY KEY,
    CodeOrganisme     VARCHAR(10)  NOT NULL,
    AnneeComptable    INT          NOT NULL,
    NumeroOrdre       INT          NOT NULL,
    Description       VARCHAR(500) NULL,
    DateCreation      DATE         NOT NULL,
    DateClotureCompte DATE         NULL,
    DateValidation    DATE         NULL
);

CREATE TABLE BilanCvo (
    IdBilanCvo           INT          NOT NULL AUTO_INCREMENT PRIMARY KEY,
    TypePiece            CHAR(1)      NOT NULL,
    CodeOrganisme        VARCHAR(10)  NOT NULL,
    AnneeComptable       INT          NOT NULL,
    DatePiece            DATE         NOT NULL,
    LibellePiece         VARCHAR(100) NOT NULL,
    Campagne             INT          NOT NULL,
    IdDemandeFacturation INT          NULL,
    NumeroTiers          VARCHAR(12)  NULL,
    NomTiers             VARCHAR(100) NULL,
    IdFacture            INT          NULL,
    IdBordereauAtm       INT          NULL,
    IdBordereau          INT          NULL
);

-- Espece: Bovin, Ovin, Caprin, ForfaitOC, OvinCaprin, Equin or Volaille.
CREATE TABLE BilanCvoLigne (
    IdBilanCvo   INT           NOT NULL,
    Espece       VARCHAR(12)   NOT NULL,
    NombrePieces INT           NOT NULL,
    Ube          DECIMAL(12,2) NOT NULL,
    MontantHT    DECIMAL(12,2) NOT NULL,
    MontantTVA   DECIMAL(12,2) NOT NULL,
    PRIMARY KEY (IdBilanCvo, Espece)
);

CREATE TABLE BordereauTransDetteAtm (
    IdBordereauTransDetteAtm INT          NOT NULL AUTO_INCREMENT PRIMARY KEY,
    CodeOrganisme            VARCHAR(10)  NOT NULL,
    AnneeComptable           INT          NOT NULL,
    Campagne                 INT          NOT NULL,
    NumeroOrdre              INT          NOT NULL,
    Description              VARCHAR(500) NULL,
    DateCreation             DATE         NOT NULL,
    DateValidation           DATE         NULL
);

CREATE TABLE BordereauTransDetteAtmEnvoi (
    IdEnvoi                  INT          NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdBordereauTransDetteAtm INT          NOT NULL,
    DateEnvoi                DATE         NOT NULL,
    Utilisateur              VARCHAR(50)  NOT NULL
);

CREATE TABLE BilanCvoCotisation (
    IdCotisation             INT           NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdTypeCotisation         INT           NOT NULL,
    CodeOrganisme            VARCHAR(10)   NOT NULL,
    NumeroOrdre              INT           NOT NULL,
    NumeroTiers              VARCHAR(12)   NOT NULL,
    Destinataire             VARCHAR(100)  NOT NULL,
    Commune                  VARCHAR(100)  NOT NULL,
    HasTitre                 BOOLEAN       NOT NULL,
    CvoUbe                   DECIMAL(12,2) NOT NULL,
    CvoHT                    DECIMAL(12,2) NOT NULL,
    CvoTVA                   DECIMAL(12,2) NOT NULL,
    IdBordereauTransDetteAtm INT           NULL
);

-- ---------------------------------------------------------------------------------------------
-- IPG: where herds are (commune, department, coordinates) and the rendering plants of communes.
-- ---------------------------------------------------------------------------------------------
USE ede;

CREATE TABLE InfoCheptel (
    NumCheptel            VARCHAR(12)  NOT NULL PRIMARY KEY,
    CodeInsee             VARCHAR(5)   NOT NULL,
    Commune               VARCHAR(100) NOT NULL,
    Departement           INT          NOT NULL,
    CoordLambertReference VARCHAR(50)  NULL,
    CoordLambertX         VARCHAR(20)  NULL,
    CoordLambertY         VARCHAR(20)  NULL
);

CREATE TABLE EquarissageEtablissement (
    IdEtablissement      INT          NOT NULL AUTO_INCREMENT PRIMARY KEY,
    NomEtablissement     VARCHAR(100) NOT NULL,
    NumeroCheptel        VARCHAR(12)  NULL,
    SiteWeb              VARCHAR(255) NULL,
    NumeroServeurVocal   VARCHAR(20)  NULL,
    NumeroAssistance     VARCHAR(20)  NULL,
    Notes                VARCHAR(255) NULL,
    NomResponsable       VARCHAR(100) NULL,
    TelephoneResponsable VARCHAR(20)  NULL,
    MailResponsable      VARCHAR(255) NULL,
    EstSifdda            BOOLEAN      NOT NULL DEFAULT FALSE,
    EstAtemax            BOOLEAN      NOT NULL DEFAULT FALSE
);

-- The plant that serves a commune from DateDebut to DateFin (open when null).
CREATE TABLE EquarissageCommune (
    CodeInsee       VARCHAR(5) NOT NULL,
    IdEtablissement INT        NOT NULL REFERENCES EquarissageEtablissement (IdEtablissement),
    DateDebut       DATE       NOT NULL,
    DateFin         DATE       NULL,
    PRIMARY KEY (CodeInsee, DateDebut)
);

-- ---------------------------------------------------------------------------------------------
-- Gestion cotisation: the yearly fees (ExtractCotisation, MajCotisation). On the EDE side, the
-- figures a fee is counted from: cattle-book editions, notification statistics, ear tags delivered,
-- sheep and goat censuses, APCA follow-up, ASDA status, circulation documents, CPB contracts, the
-- herds' addresses and complements. On the program's side, the fee, its articles, its poultry
-- details, the editions of its invoice, poultry placements, subscriptions, debit authorisations.
-- ---------------------------------------------------------------------------------------------
USE ede;

CREATE TABLE HistoArsoeEdit (
    IdEdit             INT         NOT NULL AUTO_INCREMENT PRIMARY KEY,
    NumCheptel         VARCHAR(12) NOT NULL,
    Annee              INT         NOT NULL,
    DateHeureEdition   DATETIME    NOT NULL,
    NombreBovinsValide INT         NOT NULL,
    NombrePages        INT         NOT NULL,
    Provisoire         BOOLEAN     NOT NULL DEFAULT FALSE
);

CREATE TABLE StatTypeNotif (
    NumCheptel         VARCHAR(12) NOT NULL,
    Annee              INT         NOT NULL,
    NombrePapier       INT         NOT NULL,
    NombreElectronique INT         NOT NULL,
    NombreIgnore       INT         NOT NULL,
    PRIMARY KEY (NumCheptel, Annee)
);

-- TypeBoucle 4: birth (N98 conventional, N10 electronic), 8: re-tagging (R2); Technologie CONV, HDX
-- or FDX; DatePose is null while the tag is not used.
CREATE TABLE Boucle (
    NumBoucle     VARCHAR(14) NOT NULL PRIMARY KEY,
    NumCheptel    VARCHAR(12) NOT NULL,
    TypeBoucle    CHAR(1)     NOT NULL,
    Technologie   VARCHAR(4)  NOT NULL,
    DateLivraison DATE        NOT NULL,
    DatePose      DATE        NULL
);

CREATE TABLE RecensementOC (
    NumCheptel                   VARCHAR(12) NOT NULL,
    AnneeBdni                    INT         NOT NULL,
    OvinsLaitReproducteurs       INT         NOT NULL DEFAULT 0,
    OvinsViandeReproducteurs     INT         NOT NULL DEFAULT 0,
    OvinsLaitAnneePassee         INT         NOT NULL DEFAULT 0,
    OvinsViandeAnneePassee       INT         NOT NULL DEFAULT 0,
    OvinsEngraissesAnneePassee   INT         NOT NULL DEFAULT 0,
    CaprinsLaitReproducteurs     INT         NOT NULL DEFAULT 0,
    CaprinsViandeReproducteurs   INT         NOT NULL DEFAULT 0,
    CaprinsLaitAnneePassee       INT         NOT NULL DEFAULT 0,
    CaprinsViandeAnneePassee     INT         NOT NULL DEFAULT 0,
    CaprinsEngraissesAnneePassee INT         NOT NULL DEFAULT 0,
    PRIMARY KEY (NumCheptel, AnneeBdni)
);

CREATE TABLE SuiviApca (
    NumCheptel VARCHAR(12)   NOT NULL,
    Periode    VARCHAR(10)   NOT NULL,
    Code       VARCHAR(10)   NOT NULL,
    Valeur     DECIMAL(10,2) NOT NULL,
    PRIMARY KEY (NumCheptel, Periode, Code)
);

CREATE TABLE CheptelAsda (
    NumCheptel VARCHAR(12) NOT NULL,
    DateDebut  DATE        NOT NULL,
    DateFin    DATE        NULL,
    AsdaVerte  BOOLEAN     NOT NULL,
    AsdaJaune  BOOLEAN     NOT NULL
);

-- Support P: paper, E: electronic.
CREATE TABLE DocumentCircOC (
    NumDocument  VARCHAR(20) NOT NULL PRIMARY KEY,
    NumCheptel   VARCHAR(12) NOT NULL,
    DateDocument DATE        NOT NULL,
    Support      CHAR(1)     NOT NULL
);

CREATE TABLE ContratCpb (
    NumCheptel       VARCHAR(12) NOT NULL,
    CodeRace         VARCHAR(4)  NOT NULL,
    DateDebutContrat DATE        NOT NULL,
    DateFinContrat   DATE        NOT NULL
);

-- TypeAdresse F: billing, C: mail.
CREATE TABLE AdresseCheptel (
    NumCheptel           VARCHAR(12)  NOT NULL,
    TypeAdresse          CHAR(1)      NOT NULL,
    Destinataire1        VARCHAR(100) NULL,
    Destinataire2        VARCHAR(100) NULL,
    ComplementAdresse    VARCHAR(100) NULL,
    AdresseVoie          VARCHAR(100) NULL,
    DistributionSpeciale VARCHAR(100) NULL,
    CodePostal           VARCHAR(10)  NULL,
    Commune              VARCHAR(100) NULL,
    Pays                 VARCHAR(50)  NULL,
    PRIMARY KEY (NumCheptel, TypeAdresse)
);

-- A herd's dairy category (CPL milk, CPV meat, CPLV both); a herd with none is HCP.
CREATE TABLE CategorieCheptel (
    NumCheptel VARCHAR(12) NOT NULL PRIMARY KEY,
    Categorie  VARCHAR(4)  NOT NULL
);

CREATE TABLE ComplementCheptel (
    NumCheptel     VARCHAR(12) NOT NULL,
    CodeComplement VARCHAR(20) NOT NULL,
    CodeOrganisme  VARCHAR(10) NOT NULL,
    DateDebut      DATE        NOT NULL,
    DateFin        DATE        NULL
);


-- ---------------------------------------------------------------------------------------------
-- IPG: the departments, and the anomalies OCTAGRI finds on herds (the holders are in Tiers) with
-- the status the staff gave them (null: none yet; 1 treated ... 6 ignored).
-- ---------------------------------------------------------------------------------------------
USE lordaren;

CREATE TABLE Departement (
    Numero  INT          NOT NULL PRIMARY KEY,
    Libelle VARCHAR(60)  NOT NULL
);

CREATE TABLE CheptelAnoOctagri (
    IdAnomalie      INT          NOT NULL AUTO_INCREMENT PRIMARY KEY,
    NumeroCheptel   VARCHAR(12)  NOT NULL,
    DateAnomalie    DATE         NOT NULL,
    Categorie       VARCHAR(20)  NULL,
    CodeAnomalie    VARCHAR(10)  NOT NULL,
    LibelleAnomalie VARCHAR(255) NOT NULL,
    Statut          INT          NULL
);

-- ---------------------------------------------------------------------------------------------
-- Extractions: the electronic ear tags ordered for the herds (ExtrListBouclesBovElec).
-- ---------------------------------------------------------------------------------------------
USE ede;

-- One electronic tag ordered for a herd: TypeBoucle N10 or R2, Technologie HDX or FDX.
CREATE TABLE CommandeBoucleElec (
    IdCommandeBoucle INT         NOT NULL AUTO_INCREMENT PRIMARY KEY,
    NumCheptel       VARCHAR(12) NOT NULL,
    DateCommande     DATE        NOT NULL,
    NumeroBoucle     VARCHAR(14) NOT NULL,
    TypeBoucle       VARCHAR(3)  NOT NULL,
    Technologie      CHAR(3)     NOT NULL
);

-- ---------------------------------------------------------------------------------------------
-- The program's users (the session's runtime settings), and Contrôle laitier: the agents, the
-- hours of activity they record, and the public holidays that are not working days (SuiviActiviteCL).
-- ---------------------------------------------------------------------------------------------
USE lordaren;

CREATE TABLE Utilisateur (
    Login      VARCHAR(50)  NOT NULL PRIMARY KEY,
    Nom        VARCHAR(100) NOT NULL,
    IsVelbeTro BOOLEAN      NOT NULL DEFAULT FALSE,
    -- May switch a fee to the special mode (MajCotisation).
    IsGallebexCalnovel BOOLEAN NOT NULL DEFAULT FALSE
);

-- DureeJournaliere: the hours an agent owes per working day.
CREATE TABLE ControleurLaitier (
    IdControleur     INT          NOT NULL AUTO_INCREMENT PRIMARY KEY,
    Nom              VARCHAR(50)  NOT NULL,
    Prenom           VARCHAR(50)  NOT NULL,
    Zone             VARCHAR(50)  NOT NULL,
    DureeJournaliere DECIMAL(4,2) NOT NULL DEFAULT 7
);

-- Hours of activity an agent recorded on a day.
CREATE TABLE ActiviteCL (
    IdActivite   INT          NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdControleur INT          NOT NULL,
    DateActivite DATE         NOT NULL,
    Duree        DECIMAL(5,2) NOT NULL
);

CREATE TABLE JourFerie (
    DateFerie DATE        NOT NULL PRIMARY KEY,
    Libelle   VARCHAR(50) NOT NULL
);

-- ---------------------------------------------------------------------------------------------
-- IPG: the stock of movement-document sheets (ovins/caprins): its parameters, the kinds of movement
-- (references DOCOPE: A adjustment, D given to a herd, E destroyed, L delivered, R returned by a
-- herd) and the movements.
-- ---------------------------------------------------------------------------------------------
USE lordaren;

CREATE TABLE ParamDivers (
    CodeParam VARCHAR(30)  NOT NULL PRIMARY KEY,
    Valeur    VARCHAR(255) NULL
);

CREATE TABLE IF NOT EXISTS RefFacturationDivers (
    TypeRef VARCHAR(10)  NOT NULL,
    ValRef  VARCHAR(10)  NOT NULL,
    LibRef  VARCHAR(100) NOT NULL,
    Ordre   INT          NOT NULL DEFAULT 0,
    PRIMARY KEY (TypeRef, ValRef)
);

INSERT INTO RefFacturationDivers (TypeRef, ValRef, LibRef, Ordre) VALUES
    ('DOCOPE', 'A', 'Ajustement d''inventaire', 1), ('DOCOPE', 'D', 'Don à un éleveur', 2),
    ('DOCOPE', 'E', 'Destruction', 3), ('DOCOPE', 'L', 'Livraison de l''imprimeur', 4),
    ('DOCOPE', 'R', 'Retour d''un éleveur', 5);

CREATE TABLE MvtDocCirc (
    IdMvt             INT           NOT NULL AUTO_INCREMENT PRIMARY KEY,
    CodeTypeOperation VARCHAR(10)   NOT NULL,
    DateOperation     DATETIME      NOT NULL,
    ModeRetrait       BOOLEAN       NOT NULL,
    NombreDocuments   DECIMAL(10,0) NOT NULL,
    NumeroTiers       VARCHAR(12)   NULL,
    Commentaire       VARCHAR(250)  NULL
);

-- ---------------------------------------------------------------------------------------------
-- Gestion cotisation: the types of fee of an organisme, campaign and species, with the articles
-- they bill and the poultry of their hardship fund; the services and prices the articles take, the
-- billing reference lists, and the fees (only the columns the types need; the fee screens add theirs).
-- ---------------------------------------------------------------------------------------------
USE lordaren;

-- References (table RefFacturationDivers): COTESP species, COTDEC counting mode, COTDEP departments
-- selected, COTSTY sub-type, COTSEL selection mode, ESPVOL poultry kinds.
INSERT INTO RefFacturationDivers (TypeRef, ValRef, LibRef, Ordre) VALUES
    ('COTESP', 'BO', 'Bovins', 1), ('COTESP', 'OC', 'Ovins - Caprins', 2), ('COTESP', 'VO', 'Volailles', 3),
    ('COTDEC', 'FIXE', 'Quantité fixe', 1), ('COTDEC', 'NBBO', 'Nombre de bovins', 2),
    ('COTDEC', 'NBMV', 'Nombre de mouvements', 3), ('COTDEC', 'NBBC', 'Nombre de boucles', 4),
    ('COTDEC', 'NBOC', 'Nombre d''ovins - caprins', 5), ('COTDEC', 'NBVO', 'Nombre de volailles', 6),
    ('COTDEP', 'AL', 'Alsace (67 et 68)', 1), ('COTDEP', '67', 'Bas-Rhin', 2), ('COTDEP', '68', 'Haut-Rhin', 3),
    ('COTDEP', 'TD', 'Tous départements', 4),
    ('COTSTY', 'COBO', 'Cotisation bovine', 1), ('COTSTY', 'IPG', 'Identification bovine (IPG)', 2),
    ('COTSTY', 'FOIP', 'Forfait IPG', 3), ('COTSTY', 'COBG', 'Cotisation bovine GDS', 4),
    ('COTSTY', 'GDS', 'Cotisation GDS', 5), ('COTSTY', 'FOGD', 'Forfait GDS', 6),
    ('COTSTY', 'COOC', 'Cotisation ovine - caprine', 7), ('COTSTY', 'COOG', 'Cotisation ovine - caprine GDS', 8),
    ('COTSTY', 'COVO', 'Cotisation volailles', 9), ('COTSTY', 'COVC', 'Cotisation volailles (coup dur)', 10),
    ('COTSTY', 'COVL', 'Cotisation volailles (label)', 11),
    ('COTSEL', 'LB', 'Liste des bovins présents', 1), ('COTSEL', 'SQ', 'Saisie de la quantité', 2),
    ('COTSEL', 'DTOC', 'Détenteurs ovins - caprins à une date', 3), ('COTSEL', 'LIAV', 'Liste des aviculteurs', 4),
    ('ESPVOL', 'POUL', 'Poulets', 1), ('ESPVOL', 'DIND', 'Dindes', 2), ('ESPVOL', 'CANA', 'Canards', 3),
    ('ESPVOL', 'PINT', 'Pintades', 4), ('ESPVOL', 'PPON', 'Poules pondeuses', 5);

-- A service an organisme bills; CodeTypePrestation: COBO, COOC or COVO.
CREATE TABLE Prestation (
    IdPrestation       INT          NOT NULL AUTO_INCREMENT PRIMARY KEY,
    CodeOrganisme      VARCHAR(10)  NOT NULL,
    CodeTypePrestation VARCHAR(4)   NOT NULL,
    LibellePrestation  VARCHAR(100) NOT NULL,
    DateDebut          DATE         NOT NULL,
    DateFin            DATE         NULL
);

CREATE TABLE TarifArticle (
    IdTarifArticle   INT           NOT NULL AUTO_INCREMENT PRIMARY KEY,
    CodeOrganisme    VARCHAR(10)   NOT NULL,
    LibelleReference VARCHAR(100)  NOT NULL,
    PrixHT           DECIMAL(12,2) NOT NULL,
    DateDebut        DATE          NOT NULL,
    DateFin          DATE          NULL,
    Actif            BOOLEAN       NOT NULL DEFAULT 1
);

CREATE TABLE TypeCotisation (
    IdTypeCotisation                         INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    Annee                                    INT NOT NULL,
    CodeOrganisme                            VARCHAR(10) NOT NULL,
    DateRechercheActifOC                     DATE NULL,
    DateValeurForcee                         DATE NULL,
    CodeEspece                               VARCHAR(100) NULL,
    CodeOrganismePrestation                  VARCHAR(100) NULL,
    Libelle                                  VARCHAR(100) NULL,
    CodeSousTypeCotisation                   VARCHAR(100) NULL,
    CodeModeSelection                        VARCHAR(100) NULL,
    CodeDepartementSelection                 VARCHAR(100) NULL,
    TitreArticleFacultatif                   VARCHAR(100) NULL,
    CodePrestation                           INT NOT NULL DEFAULT 0,
    MaximumNombreBovins                      INT NOT NULL DEFAULT 0,
    MinimumNombreBovins                      INT NOT NULL DEFAULT 0,
    FranchiseRemboursementN98                DECIMAL(12,2) NOT NULL DEFAULT 0,
    TauxMinRemiseNotifElectronique           DECIMAL(12,2) NOT NULL DEFAULT 0,
    AvecArticleFacultatif                    BOOLEAN NOT NULL DEFAULT 0,
    AvecFactVeauxCPB                         BOOLEAN NOT NULL DEFAULT 0,
    AvecFactBouclesR2Conv                    BOOLEAN NOT NULL DEFAULT 0,
    AvecFactBouclesR2                        BOOLEAN NOT NULL DEFAULT 0,
    AvecFactBouclesN98                       BOOLEAN NOT NULL DEFAULT 0,
    AvecFactBouclesNaisBovin                 BOOLEAN NOT NULL DEFAULT 0,
    AvecFactMouvements                       BOOLEAN NOT NULL DEFAULT 0,
    NombreBovinsArrondi                      BOOLEAN NOT NULL DEFAULT 0,
    AvecFactBouclesN10                       BOOLEAN NOT NULL DEFAULT 0,
    AvecFactBouclesR2Elec                    BOOLEAN NOT NULL DEFAULT 0,
    AvecCotisationCpb                        BOOLEAN NOT NULL DEFAULT 0,
    AvecForfaitNotificationElectronique      BOOLEAN NOT NULL DEFAULT 0,
    AvecRemboursementN98                     BOOLEAN NOT NULL DEFAULT 0,
    AvecRemiseNotifElectronique              BOOLEAN NOT NULL DEFAULT 0,
    AvecDocumentCirculationOC                BOOLEAN NOT NULL DEFAULT 0,
    OnlyActifsDateJourTraitement             BOOLEAN NOT NULL DEFAULT 0,
    AvecCaisseCoupDurVolaille                BOOLEAN NOT NULL DEFAULT 0,
    UtiliserDateMiseFacturation              BOOLEAN NOT NULL DEFAULT 0,
    ForcerDateValeur                         BOOLEAN NOT NULL DEFAULT 0,
    AvecDetailVolaille                       BOOLEAN NOT NULL DEFAULT 0,
    AvecForfaitElevageVolaille               BOOLEAN NOT NULL DEFAULT 0
);

-- CodeTarifArticle: an IdTarifArticle, or 0 for several prices.
CREATE TABLE TypeCotisationArticle (
    IdArticle              INT           NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdTypeCotisation       INT           NOT NULL,
    CodeModeDecompte       VARCHAR(10)   NULL,
    CodeTarifArticle       INT           NOT NULL DEFAULT 0,
    QuantiteFixe           DECIMAL(13,3) NOT NULL DEFAULT 0,
    Facultatif             BOOLEAN       NOT NULL DEFAULT 0,
    FacultatifActiveDefaut BOOLEAN       NOT NULL DEFAULT 0,
    FOREIGN KEY (IdTypeCotisation) REFERENCES TypeCotisation (IdTypeCotisation) ON DELETE CASCADE
);

CREATE TABLE TypeCotisationCoupDurVolaille (
    IdDetail         INT         NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdTypeCotisation INT         NOT NULL,
    TypeVolaille     VARCHAR(10) NOT NULL,
    FOREIGN KEY (IdTypeCotisation) REFERENCES TypeCotisation (IdTypeCotisation) ON DELETE CASCADE
);

-- A fee of a holder for a type (a type with fees can't be deleted); TypeTiers 3: a herd; TypeFacture
-- F: invoice, P: direct debit.
CREATE TABLE Cotisation (
    IdCotisation                    INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdTypeCotisation                INT NOT NULL,
    NumeroTiers                     VARCHAR(12) NOT NULL DEFAULT '',
    TypeTiers                       INT NOT NULL DEFAULT 1,
    CodeOrganisme                   VARCHAR(10) NOT NULL DEFAULT '',
    Annee                           INT NOT NULL DEFAULT 0,
    TypeFacture                     CHAR(1) NOT NULL DEFAULT 'F',
    DateValeur                      DATE NULL,
    CotisationValidee               BOOL NOT NULL DEFAULT 0,
    FactureAnnule                   BOOL NOT NULL DEFAULT 0,
    DateAnnulation                  DATE NULL,
    UtilisateurAnnulation           VARCHAR(50) NULL,
    MotifAnnulation                 VARCHAR(200) NULL,
    FactureDestinataire1            VARCHAR(100) NULL,
    FactureDestinataire2            VARCHAR(100) NULL,
    FactureComplementAdresse        VARCHAR(100) NULL,
    FactureAdresseVoie              VARCHAR(100) NULL,
    FactureDistributionSpeciale     VARCHAR(100) NULL,
    FactureCodePostal               VARCHAR(10) NULL,
    FactureCommune                  VARCHAR(100) NULL,
    FacturePays                     VARCHAR(50) NULL,
    CategorieCL                     VARCHAR(4) NULL,
    SectionCL                       VARCHAR(20) NULL,
    AdherentInternet                BOOL NOT NULL DEFAULT 0,
    DateEditionLivreBovin           DATE NULL,
    NombreBovins                    DECIMAL(10,2) NOT NULL DEFAULT 0,
    NombrePagesLivreBovins          TINYINT UNSIGNED NOT NULL DEFAULT 0,
    NombreMouvementPapier           INT NOT NULL DEFAULT 0,
    NombreMouvementElectronique     INT NOT NULL DEFAULT 0,
    NombreMouvementIgnore           INT NOT NULL DEFAULT 0,
    NombreTotalN98                  INT NOT NULL DEFAULT 0,
    UbeVache                        DECIMAL(10,2) NOT NULL DEFAULT 0,
    UbeAutreBovins                  DECIMAL(10,2) NOT NULL DEFAULT 0,
    AvecCvoBovins                   BOOL NOT NULL DEFAULT 0,
    AnneeRecensementOC              INT NULL,
    OvinsLaitReproducteurs          INT NOT NULL DEFAULT 0,
    OvinsViandeReproducteurs        INT NOT NULL DEFAULT 0,
    OvinsLaitNesAnneePassee         INT NOT NULL DEFAULT 0,
    OvinsViandeNesAnneePassee       INT NOT NULL DEFAULT 0,
    OvinsEngraissesAnneePassee      INT NOT NULL DEFAULT 0,
    CaprinsLaitReproducteurs        INT NOT NULL DEFAULT 0,
    CaprinsViandeReproducteurs      INT NOT NULL DEFAULT 0,
    CaprinsLaitNesAnneePassee       INT NOT NULL DEFAULT 0,
    CaprinsViandeNesAnneePassee     INT NOT NULL DEFAULT 0,
    CaprinsEngraissesAnneePassee    INT NOT NULL DEFAULT 0,
    AvecCvoOvins                    BOOL NOT NULL DEFAULT 0,
    AvecCvoCaprins                  BOOL NOT NULL DEFAULT 0,
    AvecForfaitCvoOC                BOOL NOT NULL DEFAULT 0,
    AvecNewForfaitCvoOC             BOOL NOT NULL DEFAULT 0,
    AvecPartFmseOC                  BOOL NOT NULL DEFAULT 0,
    AvecPartGdsOC                   BOOL NOT NULL DEFAULT 0,
    AvecPartAsdaVerte               BOOL NOT NULL DEFAULT 0,
    AvecPartAsdaJaune               BOOL NOT NULL DEFAULT 0,
    AvecPartAsdaVerteJaune          BOOL NOT NULL DEFAULT 0,
    EstAbonneEstElevageBovin        BOOL NOT NULL DEFAULT 0,
    EstAbonneEstElevageOvin         BOOL NOT NULL DEFAULT 0,
    EstAbonneSiteNeutreBovin        BOOL NOT NULL DEFAULT 0,
    EstAbonneSiteNeutreOvin         BOOL NOT NULL DEFAULT 0,
    EstAbonneFtp                    BOOL NOT NULL DEFAULT 0,
    AvecAbonnementNotifElectronique BOOL NOT NULL DEFAULT 0,
    NombreVeauxCPB                  SMALLINT NOT NULL DEFAULT 0,
    AvecFactVeauxCPB                BOOL NOT NULL DEFAULT 0,
    AvecDocumentCirculationOC       BOOL NOT NULL DEFAULT 0,
    NombreDocumentCirculationOC     INT NOT NULL DEFAULT 0,
    NombreCaisseCoupDurVolaille     DECIMAL(10,3) NOT NULL DEFAULT 0,
    AvecCaisseCoupDurVolaille       BOOL NOT NULL DEFAULT 0,
    NombreBouclesN98                SMALLINT NOT NULL DEFAULT 0,
    NombreBouclesN10Hdx             SMALLINT NOT NULL DEFAULT 0,
    NombreBouclesN10Fdx             SMALLINT NOT NULL DEFAULT 0,
    NombreBouclesR2Conv             SMALLINT NOT NULL DEFAULT 0,
    NombreBouclesR2Hdx              SMALLINT NOT NULL DEFAULT 0,
    NombreBouclesR2Fdx              SMALLINT NOT NULL DEFAULT 0,
    AvecFactBouclesNaissanceBovins  BOOL NOT NULL DEFAULT 0,
    AvecFactBouclesN98              BOOL NOT NULL DEFAULT 0,
    AvecFactBouclesN10              BOOL NOT NULL DEFAULT 0,
    AvecFactBouclesR2               BOOL NOT NULL DEFAULT 0,
    AvecFactBouclesR2Conv           BOOL NOT NULL DEFAULT 0,
    AvecFactBouclesR2Elec           BOOL NOT NULL DEFAULT 0,
    IdBordereauTransDetteAtm        INT NULL,
    MontantCvoRetireHT              DECIMAL(10,2) NULL,
    FOREIGN KEY (IdTypeCotisation) REFERENCES TypeCotisation (IdTypeCotisation)
);

-- ---------------------------------------------------------------------------------------------
-- Gestion cotisation, bilans and lists: the department and breeder category of each fee, the
-- departments each organisme covers, and the versions of the accounting lists edited.
-- ---------------------------------------------------------------------------------------------
USE lordaren;

-- CategorieEleveur: HCP outside performance recording, CPL milk, CPV meat, CPLV milk and meat.
ALTER TABLE Cotisation ADD Departement INT NULL, ADD CategorieEleveur VARCHAR(4) NOT NULL DEFAULT 'HCP';

CREATE TABLE OrganismeDepartement (
    IdOrganisme VARCHAR(10) NOT NULL,
    Numero      INT         NOT NULL,
    PRIMARY KEY (IdOrganisme, Numero)
);

CREATE TABLE VersionListeCompta (
    IdVersion          INT      NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdTypeCotisation   INT      NOT NULL,
    NumeroVersion      INT      NOT NULL,
    DateEditionVersion DATETIME NOT NULL
);
-- Gestion cotisation (continued): what a fee carries on the program's side.
USE lordaren;


CREATE TABLE CotisationArticle (
    IdCotisation     INT           NOT NULL,
    CodeModeDecompte VARCHAR(4)    NOT NULL,
    Libelle          VARCHAR(100)  NOT NULL,
    Quantite         DECIMAL(10,2) NOT NULL DEFAULT 0,
    PrixUnitaire     DECIMAL(10,4) NOT NULL,
    TauxTva          DECIMAL(6,4)  NOT NULL,
    TauxRemise       DECIMAL(6,4)  NOT NULL DEFAULT 0,
    Facultatif       BOOLEAN       NOT NULL DEFAULT FALSE,
    AFacturer        BOOLEAN       NOT NULL DEFAULT TRUE,
    PRIMARY KEY (IdCotisation, CodeModeDecompte)
);

CREATE TABLE DetailCotisationVolaille (
    IdDetail         INT           NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdCotisation     INT           NOT NULL,
    CodeTypeVolaille VARCHAR(10)   NOT NULL,
    DateDebutPeriode DATE          NOT NULL,
    DateFinPeriode   DATE          NOT NULL,
    Quantite         DECIMAL(12,2) NOT NULL
);

CREATE TABLE CvoListeVolaille (
    IdPlacement      INT           NOT NULL AUTO_INCREMENT PRIMARY KEY,
    NumeroTiers      VARCHAR(12)   NOT NULL,
    CodeTypeVolaille VARCHAR(10)   NOT NULL,
    DateMiseEnPlace  DATE          NOT NULL,
    Quantite         DECIMAL(12,2) NOT NULL
);

-- CodeModele BONC bill, RELA reminder, ANCH cheque anomaly letter, DTIT title detail, AVPR debit notice.
CREATE TABLE EditionFacture (
    IdEdition        INT          NOT NULL AUTO_INCREMENT PRIMARY KEY,
    IdFacture        INT          NOT NULL,
    CodeModele       VARCHAR(4)   NOT NULL,
    Rang             INT          NOT NULL,
    DateHeureEdition DATETIME     NOT NULL,
    Libelle          VARCHAR(100) NULL,
    CodeReponse      VARCHAR(10)  NULL
);

-- CodeService EEB / EEO: Est-Elevage bovine / ovine, SNB / SNO: neutral site, FTP: herd software.
CREATE TABLE AboNotifElec (
    NumeroTiers    VARCHAR(12)  NOT NULL,
    CodeService    VARCHAR(4)   NOT NULL,
    LibelleService VARCHAR(100) NOT NULL,
    DateDebut      DATE         NOT NULL,
    DateFin        DATE         NULL
);

CREATE TABLE AutorisationPrelevement (
    NumeroTiers   VARCHAR(12) NOT NULL,
    CodeOrganisme VARCHAR(10) NOT NULL,
    DateDebut     DATE        NOT NULL,
    DateFin       DATE        NULL
);

-- The counting modes the fee's sections know (MajCotisation), beside the general ones.
INSERT IGNORE INTO RefFacturationDivers (TypeRef, ValRef, LibRef, Ordre) VALUES
    ('COTDEC', 'LB', 'Cot. IPG', 100),
    ('COTDEC', 'LBHC', 'Cot. IPG (Hors CL)', 101),
    ('COTDEC', 'LBCL', 'Cot. IPG (CL)', 102),
    ('COTDEC', 'LBAS', 'Cot. GDS (Part ASDA)', 103),
    ('COTDEC', 'LBGD', 'Cot. GDS (Part GDS)', 104),
    ('COTDEC', 'LBFD', 'Cot. GDS (Part FDSEA)', 105),
    ('COTDEC', 'LBCS', 'Cot. GDS (Part Caisse Sol.)', 106),
    ('COTDEC', 'LBC2', 'Cot. GDS (Part Caisse Sol. 2)', 107),
    ('COTDEC', 'FIAS', 'Cot. Forfait. (Part ASDA)', 108),
    ('COTDEC', 'FIGD', 'Cot. Forfait. (Part GDS)', 109),
    ('COTDEC', 'FIFD', 'Cot. Forfait. (Part FDSEA)', 110),
    ('COTDEC', 'FICS', 'Cot. Forfait. (Part Caisse Sol.)', 111),
    ('COTDEC', 'FIED', 'Cot. Forfait. (Part EDE)', 112),
    ('COTDEC', 'FIIP', 'Cot. IPG Forfait.', 113),
    ('COTDEC', 'LBRE', 'Remise IPG (Notif. elect.)', 114),
    ('COTDEC', 'REMI', 'Remise exceptionnelle', 115),
    ('COTDEC', 'REBO', 'Remboursement N98', 116),
    ('COTDEC', 'CVOB', 'C.V.O Bovins', 117),
    ('COTDEC', 'FIBF', 'C.V.O Bovins - Forfait', 118),
    ('COTDEC', 'FIOC', 'Forfait Elevage O/C', 119),
    ('COTDEC', 'CVOO', 'C.V.O Ovins', 120),
    ('COTDEC', 'CIOR', 'C.V.O Ovins Repro.', 121),
    ('COTDEC', 'CIOE', 'C.V.O Ovins Engr.', 122),
    ('COTDEC', 'CVOC', 'C.V.O Caprins', 123),
    ('COTDEC', 'CICR', 'C.V.O Caprins Repro.', 124),
    ('COTDEC', 'CICE', 'C.V.O Caprins Engr.', 125),
    ('COTDEC', 'FIRT', 'C.V.O Forfait', 126),
    ('COTDEC', 'FIOF', 'C.V.O Forfait 2015', 127),
    ('COTDEC', 'SQ', 'Cot. IPG (Suivi APCA)', 128),
    ('COTDEC', 'SQAS', 'Cot. GDS Suivi APCA (Part ASDA)', 129),
    ('COTDEC', 'SQGD', 'Cot. GDS Suivi APCA (Part GDS)', 130),
    ('COTDEC', 'SQFD', 'Cot. GDS Suivi APCA (Part FDSEA)', 131),
    ('COTDEC', 'SQCS', 'Cot. GDS Suivi APCA (Part Caisse Sol.)', 132),
    ('COTDEC', 'SQC2', 'Cot. GDS Suivi APCA (Part Caisse Sol. 2)', 133),
    ('COTDEC', 'SQGA', 'Cot. GDS (GDS/ASDA/Recherche)', 134),
    ('COTDEC', 'SQFM', 'Cot. GDS (FMSE)', 135),
    ('COTDEC', 'SQCD', 'Cot. GDS (Caisse coup dur)', 136),
    ('COTDEC', 'SQRE', 'Remise IPG Suivi APCA (Notif. elect.)', 137),
    ('COTDEC', 'FIEL', 'Forfait Notif. Elect.', 138),
    ('COTDEC', 'FICP', 'Cotisation CPB', 139),
    ('COTDEC', 'VXCP', 'Naissances CPB', 140),
    ('COTDEC', 'DOOC', 'Documents circulation', 141),
    ('COTDEC', 'FIEB', 'Forfait élevage bovins', 142),
    ('COTDEC', 'FIBG', 'Forfait élevage bovins GDS', 143),
    ('COTDEC', 'FIVO', 'Forfait élevage volailles', 144),
    ('COTDEC', 'CVOV', 'C.V.O Volailles', 145),
    ('COTDEC', 'CDVO', 'Volailles - Coup Dur', 146),
    ('COTDEC', 'OCFM', 'Ovi./Cap. - Part FMSE', 147),
    ('COTDEC', 'OCGD', 'Ovi./Cap. - Part GDS', 148),
    ('COTDEC', 'FIOG', 'Forfait Elevage O/C GDS', 149),
    ('COTDEC', 'SQAV', 'Cot. GDS (Part ASDA Verte)', 150),
    ('COTDEC', 'SQAJ', 'Cot. GDS (Part ASDA Jaune)', 151),
    ('COTDEC', 'SQAX', 'Cot. GDS (Part ASDA Verte et Jaune)', 152),
    ('COTDEC', 'SMVT', 'Facturation mouvements', 153),
    ('COTDEC', 'BNAI', 'Facturation boucles nais.', 154),
    ('COTDEC', 'BN98', 'Facturation boucles N98', 155),
    ('COTDEC', 'BN10', 'Facturation boucles N10', 156),
    ('COTDEC', 'N10H', 'Facturation boucles N10 HDX', 157),
    ('COTDEC', 'N10F', 'Facturation boucles N10 FDX', 158),
    ('COTDEC', 'BREB', 'Facturation boucles R2', 159),
    ('COTDEC', 'BR2C', 'Facturation boucles R2 Conv.', 160),
    ('COTDEC', 'BR2E', 'Facturation boucles R2 Elec.', 161),
    ('COTDEC', 'R2EH', 'Facturation boucles R2 HDX', 162),
    ('COTDEC', 'R2EF', 'Facturation boucles R2 FDX', 163);

-- ---------------------------------------------------------------------------------------------
-- Gestion cotisation, payment slips: the payment of a fee validated in a mode (references FATYPA)
-- before it joins a slip; the slips (bordereaux) of an organisme's accounting year, each holding
-- the payments of one type of fee validated in one mode; validating a slip books its payments (an
-- invoice keeps the day of its last payment before, given back when the validation is removed).
-- The organismes' parameters (GDS, accounting) and accounting options (from a day on).
-- ---------------------------------------------------------------------------------------------
USE lordaren;

INSERT INTO RefFacturationDivers (TypeRef, ValRef, LibRef, Ordre) VALUES
    ('FATYPA', 'C', 'Chèque', 1), ('FATYPA', 'E', 'Espèces', 2), ('FATYPA', 'V', 'Virement', 3),
    ('FATYPA', 'M', 'Mandat', 4), ('FATYPA', 'A', 'Avoir', 5), ('FATYPA', 'L', 'Prélèvement', 6),
    ('FATYPA', 'D', 'Divers', 7);

ALTER TABLE Facture ADD PaiementCodeTypeValidation CHAR(1) NULL, ADD PaiementDateValidation DATE NULL,
    ADD PaiementMontantPayeValidation DECIMAL(12,2) NOT NULL DEFAULT 0, ADD IdBordereau INT NULL,
    ADD DateDernierPaiementAvantBordereau DATE NULL;

CREATE TABLE Bordereau (
    IdBordereau            INT          NOT NULL AUTO_INCREMENT PRIMARY KEY,
    CodeOrganisme          VARCHAR(10)  NOT NULL,
    AnneeComptable         INT          NOT NULL,
    NumeroOrdre            INT          NOT NULL,
    DateEmission           DATE         NOT NULL,
    IdTypeCotisation       INT          NOT NULL,
    CodeTypeBordereau      CHAR(1)      NOT NULL,
    Description            VARCHAR(200) NULL,
    DateValidation         DATE         NULL,
    DateEnvoiFichierCompta DATE         NULL
);

CREATE TABLE OrganismeParametre (
    IdOrganisme    VARCHAR(10) NOT NULL PRIMARY KEY,
    EstGds         BOOLEAN     NOT NULL DEFAULT 0,
    IdComptabilite VARCHAR(10) NULL
);
ALTER TABLE Comptabilite ADD EstComptabiliteCAQuarelia BOOLEAN NOT NULL DEFAULT 0;

CREATE TABLE OrganismeOptionsComptabilite (
    IdOrganisme         VARCHAR(10) NOT NULL,
    DateDebut           DATE        NOT NULL,
    EstComptabiliteMuse BOOLEAN     NOT NULL DEFAULT 0,
    UsesOctagri         BOOLEAN     NOT NULL DEFAULT 0,
    PRIMARY KEY (IdOrganisme, DateDebut)
);

-- Gestion cotisation, checking bovine fees: whether a fee bills its paper movements and grants the
-- electronic notification discount.
ALTER TABLE Cotisation ADD COLUMN IF NOT EXISTS AvecFactMouvements BOOL NOT NULL DEFAULT 0,
    ADD COLUMN IF NOT EXISTS AvecRemiseNotifElectronique BOOL NOT NULL DEFAULT 0;

-- ---------------------------------------------------------------------------------------------
-- Billing the fees (MiseFacturationCotisation): the day an invoice was put into billing and the
-- day it is to be paid by (both null while it is not in billing).
-- ---------------------------------------------------------------------------------------------
USE lordaren;

ALTER TABLE Facture ADD DateMiseFacturation DATE NULL, ADD DateLimitePaiement DATE NULL;
