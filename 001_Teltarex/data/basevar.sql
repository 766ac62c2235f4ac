-- basevar.mdb: the values of the patients' variables (weight, height...).
-- Made into basevar.mdb by make-data.sh (the DAO stand-in's SQLite layout; proprietes.sql adds the table properties).
-- num is the tables' counter (AutoNumber: a record begun with AddNew has the next one, as the code
-- expects); the version tables number their rows themselves.
-- Rows 0 and 1 are the control rows the code falls back on (SelEnrTb; patient 1: no patient), cancelled
-- so that no list shows them; in the data tables row 100, their sep_demo, separates them from the
-- user's rows, which the code numbers from 101.

CREATE TABLE "version" ("num" LONG DEFAULT 0, "version" SHORT DEFAULT 0, "date" DATETIME, "commentaire" MEMO COLLATE NOCASE DEFAULT '', "flg" LONG DEFAULT 0, "euro" BIT DEFAULT 0);
CREATE INDEX "version.num" ON "version" ("num");
INSERT INTO version (num, version, "date", commentaire) SELECT 0, majeur, datetime('now', 'localtime'), 'Démo' FROM _v;
INSERT INTO version (num, version, "date", commentaire) SELECT 1, sous_version, datetime('now', 'localtime'), '' FROM _v;
CREATE TABLE "var_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_patient" LONG DEFAULT 0, "num_var" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "num_origine" LONG DEFAULT 0, "date" DATETIME, "valeur" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "var_data.num" ON "var_data" ("num");
CREATE INDEX "var_data.num_patient" ON "var_data" ("num_patient");
CREATE INDEX "var_data.num_var" ON "var_data" ("num_var");
CREATE INDEX "var_data.num_origine" ON "var_data" ("num_origine");
CREATE INDEX "var_data.num_patient-num_var" ON "var_data" ("num_patient", "num_var");
CREATE INDEX "var_data.num_patient-num_var-date" ON "var_data" ("num_patient", "num_var", "date");
INSERT INTO "var_data" ("num") VALUES (0), (1), (100);

CREATE TABLE __dao_meta (tbl TEXT COLLATE NOCASE, objet TEXT COLLATE NOCASE, prop TEXT COLLATE NOCASE, type INTEGER, valeur, PRIMARY KEY (tbl, objet, prop));
INSERT INTO __dao_meta VALUES
  ('var_data', 'i:num', 'Primary', 1, -1),
  ('var_data', '', 'sep_demo', 4, 100),
  ('var_data', '', 'max_demo', 4, 100),
  ('var_data', '', 'reparation', 3, 1);
