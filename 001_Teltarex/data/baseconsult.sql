-- baseconsult.mdb: the consultations.
-- Made into baseconsult.mdb by make-data.sh (the DAO stand-in's SQLite layout; proprietes.sql adds the table properties).
-- num is the tables' counter (AutoNumber: a record begun with AddNew has the next one, as the code
-- expects); the version tables number their rows themselves.
-- Rows 0 and 1 are the control rows the code falls back on (SelEnrTb; patient 1: no patient), cancelled
-- so that no list shows them; in the data tables row 100, their sep_demo, separates them from the
-- user's rows, which the code numbers from 101.

CREATE TABLE "version" ("num" LONG DEFAULT 0, "version" SHORT DEFAULT 0, "date" DATETIME, "commentaire" MEMO COLLATE NOCASE DEFAULT '', "flg" LONG DEFAULT 0, "euro" BIT DEFAULT 0);
CREATE INDEX "version.num" ON "version" ("num");
INSERT INTO version (num, version, "date", commentaire) SELECT 0, majeur, datetime('now', 'localtime'), 'Démo' FROM _v;
INSERT INTO version (num, version, "date", commentaire) SELECT 1, sous_version, datetime('now', 'localtime'), '' FROM _v;
CREATE TABLE "consult_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_patient" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "num_impaye" LONG DEFAULT 0, "num_fse" LONG DEFAULT 0, "num_dre" LONG DEFAULT 0, "num_id_facture" TEXT(255) COLLATE NOCASE DEFAULT '', "date" DATETIME, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "motif" MEMO COLLATE NOCASE DEFAULT '', "texte" MEMO COLLATE NOCASE DEFAULT '', "nomenclature" MEMO COLLATE NOCASE DEFAULT '', "detail_nomenclature" MEMO COLLATE NOCASE DEFAULT '', "ccam" BIT DEFAULT 0, "montant" LONG DEFAULT 0, "code_consult" SHORT DEFAULT 0, "code_feuille" SHORT DEFAULT 0, "code_tla" SHORT DEFAULT 0, "fse" MEMO COLLATE NOCASE DEFAULT '', "fse_signe" TEXT(255) COLLATE NOCASE DEFAULT '', "dre_signe" TEXT(255) COLLATE NOCASE DEFAULT '', "comp_signe" SHORT DEFAULT 0, "comp_signe_dre" SHORT DEFAULT 0, "critere_lot" SHORT DEFAULT 0, "edition_feuille" SHORT DEFAULT 0, "edition_ordonnance" SHORT DEFAULT 0);
CREATE UNIQUE INDEX "consult_data.num" ON "consult_data" ("num");
CREATE INDEX "consult_data.num_patient" ON "consult_data" ("num_patient");
CREATE INDEX "consult_data.num_impaye" ON "consult_data" ("num_impaye");
CREATE INDEX "consult_data.num_patient-date" ON "consult_data" ("num_patient", "date");
CREATE INDEX "consult_data.num_patient-date-num" ON "consult_data" ("num_patient", "date", "num");
INSERT INTO "consult_data" ("num") VALUES (0), (1), (100);

CREATE TABLE __dao_meta (tbl TEXT COLLATE NOCASE, objet TEXT COLLATE NOCASE, prop TEXT COLLATE NOCASE, type INTEGER, valeur, PRIMARY KEY (tbl, objet, prop));
INSERT INTO __dao_meta VALUES
  ('consult_data', 'i:num', 'Primary', 1, -1),
  ('consult_data', '', 'sep_demo', 4, 100),
  ('consult_data', '', 'max_demo', 4, 100),
  ('consult_data', '', 'reparation', 3, 1);
