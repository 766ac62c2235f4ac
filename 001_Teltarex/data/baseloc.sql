-- baseloc.mdb: the template of each doctor's own base baseloc<N>.mdb (glossary, lists, tariffs).
-- Made into baseloc.mdb by make-data.sh (the DAO stand-in's SQLite layout; proprietes.sql adds the table properties).
-- num is the tables' counter (AutoNumber: a record begun with AddNew has the next one, as the code
-- expects); the version tables number their rows themselves.
-- Rows 0 and 1 are the control rows the code falls back on (SelEnrTb; patient 1: no patient), cancelled
-- so that no list shows them; in the data tables row 100, their sep_demo, separates them from the
-- user's rows, which the code numbers from 101.

CREATE TABLE "version" ("num" LONG DEFAULT 0, "version" SHORT DEFAULT 0, "date" DATETIME, "commentaire" MEMO COLLATE NOCASE DEFAULT '', "flg" LONG DEFAULT 0, "euro" BIT DEFAULT 0);
CREATE INDEX "version.num" ON "version" ("num");
INSERT INTO version (num, version, "date", commentaire) SELECT 0, majeur, datetime('now', 'localtime'), 'Démo' FROM _v;
INSERT INTO version (num, version, "date", commentaire) SELECT 1, sous_version, datetime('now', 'localtime'), '' FROM _v;
CREATE TABLE "glossaire" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_glossaire" SHORT DEFAULT 0, "num_sous_glossaire" SHORT DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "texte" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "glossaire.num" ON "glossaire" ("num");
CREATE INDEX "glossaire.num_glossaire" ON "glossaire" ("num_glossaire");
CREATE INDEX "glossaire.num_glossaire-nom" ON "glossaire" ("num_glossaire", "nom");
CREATE INDEX "glossaire.num_glossaire-num_sous_glossaire-nom" ON "glossaire" ("num_glossaire", "num_sous_glossaire", "nom");
INSERT INTO "glossaire" ("num") VALUES (0), (1);
CREATE TABLE "cache_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_classe" SHORT DEFAULT 0, "num_tb" LONG DEFAULT 0, "NumMed" LONG DEFAULT 0);
CREATE UNIQUE INDEX "cache_base.num" ON "cache_base" ("num");
CREATE TABLE "nomen_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "description" MEMO COLLATE NOCASE DEFAULT '', "detail" MEMO COLLATE NOCASE DEFAULT '', "detaileuro" TEXT(255) COLLATE NOCASE DEFAULT '', "montant" LONG DEFAULT 0, "montant_ss" LONG DEFAULT 0, "ccam" BIT DEFAULT 0, "infirmier" BIT DEFAULT 0, "kine" BIT DEFAULT 0);
CREATE UNIQUE INDEX "nomen_base.num" ON "nomen_base" ("num");
CREATE INDEX "nomen_base.nom" ON "nomen_base" ("nom");
INSERT INTO "nomen_base" ("num") VALUES (0);
INSERT INTO "nomen_base" ("num", "nom", "detail", "montant", "montant_ss", "ccam") VALUES (1, '4', '', 0, 0, 1), (2, '5', '', 0, 0, 0),
  (3, 'Consultation annulée', '', 0, 0, 0), (4, 'Consultation en attente', '', 0, 0, 0), (5, 'C', '$C$C$¤1¤C¤1¤2500¤¤$¤0¤0¤$0$', 2500, 2500, 0);
INSERT INTO "nomen_base" ("num", "nom", "montant", "montant_ss", "infirmier") VALUES (6, 'AMI 1', 315, 315, -1);
CREATE TABLE "srt_prestation_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "code_acte" TEXT(255) COLLATE NOCASE DEFAULT '', "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "srt_prestation_base.num" ON "srt_prestation_base" ("num");
CREATE TABLE "srt_forcage" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_presta" LONG DEFAULT 0, "type" SHORT DEFAULT 0);
CREATE UNIQUE INDEX "srt_forcage.num" ON "srt_forcage" ("num");
CREATE TABLE "srt_motcles" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "srt_motcles.num" ON "srt_motcles" ("num");
CREATE TABLE "pat_b_ald" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "codeALD" SHORT DEFAULT 0);
CREATE UNIQUE INDEX "pat_b_ald.num" ON "pat_b_ald" ("num");
CREATE INDEX "pat_b_ald.nom" ON "pat_b_ald" ("nom");
CREATE TABLE "pat_b_traitant" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "prenom" TEXT(255) COLLATE NOCASE DEFAULT '', "num_identification" TEXT(255) COLLATE NOCASE DEFAULT '', "numidentification" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "pat_b_traitant.num" ON "pat_b_traitant" ("num");
CREATE INDEX "pat_b_traitant.nom" ON "pat_b_traitant" ("nom");
CREATE TABLE "med_posologie" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "NumMed" TEXT(13) COLLATE NOCASE DEFAULT '', "num_med" LONG DEFAULT 0, "nb_boite" SHORT DEFAULT 0, "posologie" MEMO COLLATE NOCASE DEFAULT '', "com_pat" MEMO COLLATE NOCASE DEFAULT '', "com_med" MEMO COLLATE NOCASE DEFAULT '', "com_contexte" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "med_posologie.num" ON "med_posologie" ("num");
CREATE INDEX "med_posologie.nom" ON "med_posologie" ("nom");
CREATE TABLE "consult_b_code" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(50) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "consult_b_code.num" ON "consult_b_code" ("num");
CREATE INDEX "consult_b_code.nom" ON "consult_b_code" ("nom");
CREATE TABLE "impaye_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_patient" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "num_recette" LONG DEFAULT 0, "num_origine" LONG DEFAULT 0, "type_origine" SHORT DEFAULT 0, "date" DATETIME, "montant" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "impaye_data.num" ON "impaye_data" ("num");
CREATE INDEX "impaye_data.num_patient" ON "impaye_data" ("num_patient");
CREATE INDEX "impaye_data.num_recette" ON "impaye_data" ("num_recette");
CREATE INDEX "impaye_data.num_origine" ON "impaye_data" ("num_origine");
CREATE INDEX "impaye_data.type_origine-num_origine" ON "impaye_data" ("type_origine", "num_origine");
INSERT INTO "impaye_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "sam" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "strSAM" MEMO COLLATE NOCASE DEFAULT '', "patients" MEMO COLLATE NOCASE DEFAULT '', "pageALancer" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "sam.num" ON "sam" ("num");

CREATE TABLE __dao_meta (tbl TEXT COLLATE NOCASE, objet TEXT COLLATE NOCASE, prop TEXT COLLATE NOCASE, type INTEGER, valeur, PRIMARY KEY (tbl, objet, prop));
INSERT INTO __dao_meta VALUES
  ('glossaire', 'i:num', 'Primary', 1, -1),
  ('cache_base', 'i:num', 'Primary', 1, -1),
  ('nomen_base', 'i:num', 'Primary', 1, -1),
  ('srt_prestation_base', 'i:num', 'Primary', 1, -1),
  ('srt_prestation_base', '', 'reparation', 3, 0),
  ('srt_forcage', 'i:num', 'Primary', 1, -1),
  ('srt_motcles', 'i:num', 'Primary', 1, -1),
  ('pat_b_ald', 'i:num', 'Primary', 1, -1),
  ('pat_b_traitant', 'i:num', 'Primary', 1, -1),
  ('med_posologie', 'i:num', 'Primary', 1, -1),
  ('consult_b_code', 'i:num', 'Primary', 1, -1),
  ('impaye_data', 'i:num', 'Primary', 1, -1),
  ('impaye_data', '', 'sep_demo', 4, 100),
  ('impaye_data', '', 'max_demo', 4, 100),
  ('impaye_data', '', 'reparation', 3, 1),
  ('sam', 'i:num', 'Primary', 1, -1);
-- The other NGAP sets the consultation offers (G, V, CS), written as set C is, at their price in saisie_actesE.
INSERT INTO "nomen_base" ("num", "nom", "detail", "montant", "montant_ss", "ccam") VALUES (7, 'G', '$G$G$¤1¤G¤1¤3000¤¤$¤0¤0¤$0$', 3000, 3000, 0),
  (8, 'V', '$V$V$¤1¤V¤1¤3000¤¤$¤0¤0¤$0$', 3000, 3000, 0), (9, 'CS', '$CS$CS$¤1¤CS¤1¤3000¤¤$¤0¤0¤$0$', 3000, 3000, 0);
-- med_posologie: row 1 is the new-posology line of the posology lists (enr_poso reads it before it inserts a
-- posology), row 0 the control row; neither belongs to a drug, so no list shows them.
INSERT INTO "med_posologie" ("num") VALUES (0), (1);
-- pat_b_ald: the ALD lists of the patient's rights (frmiris); codeALD is the ALD's number in ../src/tables/ALD_CIM10.csv.
INSERT INTO "pat_b_ald" ("num", "nom", "codeALD") VALUES (1, 'Insuffisance cardiaque grave', 5),
  (2, 'Diabète de type 1 et diabète de type 2', 8), (3, 'Maladie d''Alzheimer et autres démences', 15), (4, 'Maladie de Parkinson', 16);
