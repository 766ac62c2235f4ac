-- DMP.mdb: the DMP part's base (007_DMP), in altybase\ beside the practice's bases (NomCompletBaseDMP,
-- which InitialiserDMP opens): the identity statuses of the patients (StatutINS, whose other fields
-- CheckTableINS adds) and the DMP parameters (parametres). Made into altybase\DMP.mdb by make-data.sh.
CREATE TABLE StatutINS ("idPatient" LONG DEFAULT 0, "StatutIns" SHORT DEFAULT 0, "InsC" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE INDEX "StatutINS.idPatient" ON StatutINS ("idPatient");
CREATE TABLE parametres ("nom" TEXT(255) COLLATE NOCASE DEFAULT '', "valeur" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "parametres.nom" ON parametres ("nom");
