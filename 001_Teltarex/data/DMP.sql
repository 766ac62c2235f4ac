-- DMP.mdb: the DMP part's base (007_DMP), in altybase\ beside the practice's bases (NomCompletBaseDMP,
-- which InitialiserDMP opens): the identity statuses of the patients (StatutINS, whose other fields
-- CheckTableINS adds), the DMP parameters (parametres: their rows, filled from the DMP's parameters at
-- the first start), the practice's documents sent to the DMP (Elements_Dmp: the table and row of the
-- document, its instance and state in the DMP, its uuid) and those sent by secure mail
-- (Historique_MsSante). Made into altybase\DMP.mdb by make-data.sh.
CREATE TABLE StatutINS ("idPatient" LONG DEFAULT 0, "StatutIns" SHORT DEFAULT 0, "InsC" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE INDEX "StatutINS.idPatient" ON StatutINS ("idPatient");
CREATE TABLE parametres ("nom" TEXT(255) COLLATE NOCASE DEFAULT '', "valeur" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "parametres.nom" ON parametres ("nom");
INSERT INTO parametres (nom) VALUES ('DATE_MAJ_PARAMETRES'), ('AGE_MAJORITE'), ('CUMUL_INV_PATIENT_MASQUE_PS'), ('GESTION_MINEURS'),
  ('HR_MAX_MOIS'), ('INSTANCE_LOGICIEL');
CREATE TABLE Elements_Dmp ("id_table" LONG DEFAULT 0, "index_dans_table" LONG DEFAULT 0, "identifiant_dmp" TEXT(20) COLLATE NOCASE DEFAULT '',
  "etat_document_dmp" SHORT DEFAULT 0, "uuid" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE INDEX "Elements_Dmp.document" ON Elements_Dmp ("id_table", "index_dans_table");
CREATE TABLE Historique_MsSante ("Id" INTEGER PRIMARY KEY AUTOINCREMENT, "id_table" LONG DEFAULT 0, "index_dans_table" LONG DEFAULT 0,
  "destinataire" TEXT(255) COLLATE NOCASE DEFAULT '', "objet" TEXT(100) COLLATE NOCASE DEFAULT '', "date_envoi" DATETIME,
  "version" BYTE DEFAULT 0, "etat" SHORT DEFAULT 0);
