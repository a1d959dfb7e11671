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
