-- basedocu.mdb: the documents (prescriptions, letters, results).
-- Made into basedocu.mdb by make-data.sh (the DAO stand-in's SQLite layout; proprietes.sql adds the table properties).
-- num is the tables' counter (AutoNumber: a record begun with AddNew has the next one, as the code
-- expects); the version tables number their rows themselves.
-- Rows 0 and 1 are the control rows the code falls back on (SelEnrTb; patient 1: no patient), cancelled
-- so that no list shows them; in the data tables row 100, their sep_demo, separates them from the
-- user's rows, which the code numbers from 101.

CREATE TABLE "version" ("num" LONG DEFAULT 0, "version" SHORT DEFAULT 0, "date" DATETIME, "commentaire" MEMO COLLATE NOCASE DEFAULT '', "flg" LONG DEFAULT 0, "euro" BIT DEFAULT 0);
CREATE INDEX "version.num" ON "version" ("num");
INSERT INTO version (num, version, "date", commentaire) SELECT 0, majeur, datetime('now', 'localtime'), 'Démo' FROM _v;
INSERT INTO version (num, version, "date", commentaire) SELECT 1, sous_version, datetime('now', 'localtime'), '' FROM _v;
CREATE TABLE "docu_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "classe" SHORT DEFAULT 0, "num_patient" LONG DEFAULT 0, "num_consult" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "num_destinataire" TEXT(50) COLLATE NOCASE DEFAULT '', "num_modele" LONG DEFAULT 0, "num_rubrique" SHORT DEFAULT 0, "num_question" LONG DEFAULT 0, "date" DATETIME, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "titre" TEXT(255) COLLATE NOCASE DEFAULT '', "texte" MEMO COLLATE NOCASE DEFAULT '', "chronique" BIT DEFAULT 0, "prix" LONG DEFAULT 0, "prix_ss" LONG DEFAULT 0, "ePrescription" TEXT(18) COLLATE NOCASE DEFAULT '', "détails" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "docu_data.num" ON "docu_data" ("num");
CREATE INDEX "docu_data.num_consult" ON "docu_data" ("num_consult");
CREATE INDEX "docu_data.num_patient" ON "docu_data" ("num_patient");
CREATE INDEX "docu_data.date" ON "docu_data" ("date");
CREATE INDEX "docu_data.num_question" ON "docu_data" ("num_question");
CREATE INDEX "docu_data.num_consult-num_patient" ON "docu_data" ("num_consult", "num_patient");
CREATE INDEX "docu_data.num_patient-date" ON "docu_data" ("num_patient", "date");
CREATE INDEX "docu_data.classe-num_patient" ON "docu_data" ("classe", "num_patient");
CREATE INDEX "docu_data.classe-num_patient-date" ON "docu_data" ("classe", "num_patient", "date");
CREATE INDEX "docu_data.classe-num_medecin-num_patient" ON "docu_data" ("classe", "num_medecin", "num_patient");
INSERT INTO "docu_data" ("num") VALUES (0), (1), (100);

CREATE TABLE __dao_meta (tbl TEXT COLLATE NOCASE, objet TEXT COLLATE NOCASE, prop TEXT COLLATE NOCASE, type INTEGER, valeur, PRIMARY KEY (tbl, objet, prop));
INSERT INTO __dao_meta VALUES
  ('docu_data', 'i:num', 'Primary', 1, -1),
  ('docu_data', '', 'sep_demo', 4, 100),
  ('docu_data', '', 'max_demo', 4, 100),
  ('docu_data', '', 'reparation', 3, 1);
