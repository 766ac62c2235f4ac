-- BasePoso.mdb: the posology lists the drug base update copies into basesemp.mdb (MajBaseSempVersion8),
-- in basesemp.sql's layout. Made into altybase\BasePoso.mdb by make-data.sh.
CREATE TABLE cor ("num" LONG DEFAULT 0, "nom" MEMO COLLATE NOCASE DEFAULT '', "nomred" TEXT(255) COLLATE NOCASE DEFAULT '', "unite_vente" TEXT(255) COLLATE NOCASE DEFAULT '', "cip" TEXT(255) COLLATE NOCASE DEFAULT '', "agrement" SHORT DEFAULT 0, "NumMedv7" LONG DEFAULT 0, "NumMedv8" LONG DEFAULT 0);
CREATE UNIQUE INDEX "cor.num" ON cor ("num");
CREATE TABLE PosoUnite ("num" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "nompluriel" TEXT(255) COLLATE NOCASE DEFAULT '', "CoeffUnitePoso" DOUBLE DEFAULT 0);
CREATE UNIQUE INDEX "PosoUnite.num" ON PosoUnite ("num");
CREATE TABLE PosoFrequence ("num" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "nom_edition" TEXT(255) COLLATE NOCASE DEFAULT '', "FlgAvecUnite" BIT DEFAULT 0, "UniteJour" DOUBLE DEFAULT 0, "FlgMultiple" BIT DEFAULT 0);
CREATE UNIQUE INDEX "PosoFrequence.num" ON PosoFrequence ("num");
CREATE TABLE PosoDuree ("num" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "nom_edition" TEXT(255) COLLATE NOCASE DEFAULT '', "UniteJour" DOUBLE DEFAULT 0);
CREATE UNIQUE INDEX "PosoDuree.num" ON PosoDuree ("num");
CREATE TABLE Forme ("num" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "unite_poso" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "Forme.num" ON Forme ("num");
CREATE INDEX "Forme.nom" ON Forme ("nom");
