-- basepat.mdb: the patients and everything billed to them.
-- Made into basepat.mdb by make-data.sh (the DAO stand-in's SQLite layout; proprietes.sql adds the table properties).
-- num is the tables' counter (AutoNumber: a record begun with AddNew has the next one, as the code
-- expects); the version tables number their rows themselves.
-- Rows 0 and 1 are the control rows the code falls back on (SelEnrTb; patient 1: no patient), cancelled
-- so that no list shows them; in the data tables row 100, their sep_demo, separates them from the
-- user's rows, which the code numbers from 101.

CREATE TABLE "version" ("num" LONG DEFAULT 0, "version" SHORT DEFAULT 0, "date" DATETIME, "commentaire" MEMO COLLATE NOCASE DEFAULT '', "flg" LONG DEFAULT 0, "euro" BIT DEFAULT 0);
CREATE INDEX "version.num" ON "version" ("num");
INSERT INTO version (num, version, "date", commentaire) SELECT 0, majeur, datetime('now', 'localtime'), 'Démo' FROM _v;
INSERT INTO version (num, version, "date", commentaire) SELECT 1, sous_version, datetime('now', 'localtime'), '' FROM _v;
CREATE TABLE "patient_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "prenom" TEXT(255) COLLATE NOCASE DEFAULT '', "nom_fille" TEXT(255) COLLATE NOCASE DEFAULT '', "nomUtilise" TEXT(30) COLLATE NOCASE DEFAULT '', "prenomUtilise" TEXT(30) COLLATE NOCASE DEFAULT '', "date_nais" TEXT(20) COLLATE NOCASE DEFAULT '', "sexe" SHORT DEFAULT 0, "lieu_nais" TEXT(255) COLLATE NOCASE DEFAULT '', "pays_nais" TEXT(255) COLLATE NOCASE DEFAULT '', "num_ss" TEXT(255) COLLATE NOCASE DEFAULT '', "numidentification" TEXT(255) COLLATE NOCASE DEFAULT '', "adr1" TEXT(255) COLLATE NOCASE DEFAULT '', "adr2" TEXT(255) COLLATE NOCASE DEFAULT '', "adr_rue" TEXT(255) COLLATE NOCASE DEFAULT '', "cp" TEXT(255) COLLATE NOCASE DEFAULT '', "ville" TEXT(255) COLLATE NOCASE DEFAULT '', "tel_pers" TEXT(255) COLLATE NOCASE DEFAULT '', "tel_buro" TEXT(255) COLLATE NOCASE DEFAULT '', "profession" TEXT(255) COLLATE NOCASE DEFAULT '', "situation" SHORT DEFAULT 0, "enfant" TEXT(10) COLLATE NOCASE DEFAULT '', "carnet" TEXT(255) COLLATE NOCASE DEFAULT '', "amo" TEXT(255) COLLATE NOCASE DEFAULT '', "amc" TEXT(255) COLLATE NOCASE DEFAULT '', "ald" TEXT(255) COLLATE NOCASE DEFAULT '', "ssv" MEMO COLLATE NOCASE DEFAULT '', "contexte_tla" MEMO COLLATE NOCASE DEFAULT '', "traitant" MEMO COLLATE NOCASE DEFAULT '', "interdit" BIT DEFAULT 0, "confidentiel" MEMO COLLATE NOCASE DEFAULT '', "a_traiter" BIT DEFAULT 0, "annule" BIT DEFAULT 0, "num_medecin" LONG DEFAULT 0, "n_medecin" LONG DEFAULT 0, "nom_med" TEXT(255) COLLATE NOCASE DEFAULT '', "id_med" TEXT(255) COLLATE NOCASE DEFAULT '', "date_creation" TEXT(30) COLLATE NOCASE DEFAULT '', "date_modif" TEXT(30) COLLATE NOCASE DEFAULT '', "dateMAJ_VSM" DATETIME, "datederniereverifdmp" DATETIME, "ant_med" MEMO COLLATE NOCASE DEFAULT '', "ant_chir" MEMO COLLATE NOCASE DEFAULT '', "ant_famil" MEMO COLLATE NOCASE DEFAULT '', "ant_obs" MEMO COLLATE NOCASE DEFAULT '', "ant_allergie" MEMO COLLATE NOCASE DEFAULT '', "bloc_note" MEMO COLLATE NOCASE DEFAULT '', "post_it" MEMO COLLATE NOCASE DEFAULT '', "physio" MEMO COLLATE NOCASE DEFAULT '', "IMC" DOUBLE DEFAULT 0, "Pathologie" MEMO COLLATE NOCASE DEFAULT '', "Allergie" MEMO COLLATE NOCASE DEFAULT '', "fact_famil" MEMO COLLATE NOCASE DEFAULT '', "fact_pro" MEMO COLLATE NOCASE DEFAULT '', "auto_trans_MSS_pat" BIT DEFAULT 0, "auto_trans_MSS_med" BIT DEFAULT 0, "commentaire" MEMO COLLATE NOCASE DEFAULT '', "impaye" BIT DEFAULT 0, "mail" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "patient_data.num" ON "patient_data" ("num");
CREATE INDEX "patient_data.nom-prenom" ON "patient_data" ("nom", "prenom");
CREATE INDEX "patient_data.nom" ON "patient_data" ("nom");
CREATE INDEX "patient_data.num_medecin" ON "patient_data" ("num_medecin");
INSERT INTO "patient_data" ("num", "annule") VALUES (0, -1), (1, -1), (100, -1);
CREATE TABLE "mutuelle_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_patient" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "libelle" TEXT(255) COLLATE NOCASE DEFAULT '', "num_conv1" LONG DEFAULT 0);
CREATE UNIQUE INDEX "mutuelle_data.num" ON "mutuelle_data" ("num");
CREATE INDEX "mutuelle_data.num_patient" ON "mutuelle_data" ("num_patient");
CREATE TABLE "fse_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_patient" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "num_lot" LONG DEFAULT 0, "num_dans_lot" LONG DEFAULT 0, "num_ssv" LONG DEFAULT 0, "num_id_facture" TEXT(255) COLLATE NOCASE DEFAULT '', "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "code" TEXT(255) COLLATE NOCASE DEFAULT '', "date" DATETIME, "date_emis" DATETIME, "nb_essai" SHORT DEFAULT 0, "montant" LONG DEFAULT 0, "doc" MEMO COLLATE NOCASE DEFAULT '', "doc_signe" TEXT(255) COLLATE NOCASE DEFAULT '', "comp_signe" SHORT DEFAULT 0, "critere_lot" SHORT DEFAULT 0, "commentaire" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "fse_data.num" ON "fse_data" ("num");
CREATE INDEX "fse_data.num_lot" ON "fse_data" ("num_lot");
CREATE INDEX "fse_data.num_patient" ON "fse_data" ("num_patient");
INSERT INTO "fse_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "dre_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_patient" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "num_lot" LONG DEFAULT 0, "num_dans_lot" LONG DEFAULT 0, "num_ssv" LONG DEFAULT 0, "num_id_facture" TEXT(255) COLLATE NOCASE DEFAULT '', "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "code" TEXT(255) COLLATE NOCASE DEFAULT '', "date" DATETIME, "date_emis" DATETIME, "nb_essai" SHORT DEFAULT 0, "montant" LONG DEFAULT 0, "doc" MEMO COLLATE NOCASE DEFAULT '', "doc_signe" TEXT(255) COLLATE NOCASE DEFAULT '', "comp_signe" SHORT DEFAULT 0, "critere_lot" SHORT DEFAULT 0, "commentaire" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "dre_data.num" ON "dre_data" ("num");
CREATE INDEX "dre_data.num_lot" ON "dre_data" ("num_lot");
CREATE INDEX "dre_data.num_patient" ON "dre_data" ("num_patient");
INSERT INTO "dre_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "lot_fse_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_medecin" LONG DEFAULT 0, "num_id_facture" TEXT(255) COLLATE NOCASE DEFAULT '', "num_fichier" LONG DEFAULT 0, "date" DATETIME, "code_arl" TEXT(255) COLLATE NOCASE DEFAULT '', "libelle_arl" TEXT(255) COLLATE NOCASE DEFAULT '', "commentaire" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "lot_fse_data.num" ON "lot_fse_data" ("num");
CREATE INDEX "lot_fse_data.num_fichier" ON "lot_fse_data" ("num_fichier");
INSERT INTO "lot_fse_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "lot_dre_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_medecin" LONG DEFAULT 0, "num_id_facture" TEXT(255) COLLATE NOCASE DEFAULT '', "num_fichier" LONG DEFAULT 0, "date" DATETIME, "code_arl" TEXT(255) COLLATE NOCASE DEFAULT '', "libelle_arl" TEXT(255) COLLATE NOCASE DEFAULT '', "commentaire" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "lot_dre_data.num" ON "lot_dre_data" ("num");
CREATE INDEX "lot_dre_data.num_fichier" ON "lot_dre_data" ("num_fichier");
INSERT INTO "lot_dre_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "fichier_fse_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_ssv" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "reference_fichier" TEXT(255) COLLATE NOCASE DEFAULT '', "date" DATETIME);
CREATE UNIQUE INDEX "fichier_fse_data.num" ON "fichier_fse_data" ("num");
INSERT INTO "fichier_fse_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "fichier_dre_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_ssv" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "reference_fichier" TEXT(255) COLLATE NOCASE DEFAULT '', "date" DATETIME);
CREATE UNIQUE INDEX "fichier_dre_data.num" ON "fichier_dre_data" ("num");
INSERT INTO "fichier_dre_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "fichier_arl_fse_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_medecin" LONG DEFAULT 0, "reference_fichier" TEXT(255) COLLATE NOCASE DEFAULT '', "date" DATETIME);
CREATE UNIQUE INDEX "fichier_arl_fse_data.num" ON "fichier_arl_fse_data" ("num");
INSERT INTO "fichier_arl_fse_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "fichier_arl_dre_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_medecin" LONG DEFAULT 0, "reference_fichier" TEXT(255) COLLATE NOCASE DEFAULT '', "date" DATETIME);
CREATE UNIQUE INDEX "fichier_arl_dre_data.num" ON "fichier_arl_dre_data" ("num");
INSERT INTO "fichier_arl_dre_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "fichier_rsp_fse_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_medecin" LONG DEFAULT 0, "reference_fichier" TEXT(255) COLLATE NOCASE DEFAULT '', "date" DATETIME);
CREATE UNIQUE INDEX "fichier_rsp_fse_data.num" ON "fichier_rsp_fse_data" ("num");
INSERT INTO "fichier_rsp_fse_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "fichier_rsp_dre_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_medecin" LONG DEFAULT 0, "reference_fichier" TEXT(255) COLLATE NOCASE DEFAULT '', "date" DATETIME);
CREATE UNIQUE INDEX "fichier_rsp_dre_data.num" ON "fichier_rsp_dre_data" ("num");
INSERT INTO "fichier_rsp_dre_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "arl_fse_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_lot" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "code" TEXT(255) COLLATE NOCASE DEFAULT '', "libelle" TEXT(255) COLLATE NOCASE DEFAULT '', "date" DATETIME);
CREATE UNIQUE INDEX "arl_fse_data.num" ON "arl_fse_data" ("num");
INSERT INTO "arl_fse_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "arl_dre_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_lot" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "code" TEXT(255) COLLATE NOCASE DEFAULT '', "libelle" TEXT(255) COLLATE NOCASE DEFAULT '', "date" DATETIME);
CREATE UNIQUE INDEX "arl_dre_data.num" ON "arl_dre_data" ("num");
INSERT INTO "arl_dre_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "rsp_fse_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_fse" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "code" TEXT(255) COLLATE NOCASE DEFAULT '', "libelle" TEXT(255) COLLATE NOCASE DEFAULT '', "montant" LONG DEFAULT 0, "date" DATETIME);
CREATE UNIQUE INDEX "rsp_fse_data.num" ON "rsp_fse_data" ("num");
INSERT INTO "rsp_fse_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "rsp_dre_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_dre" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "code" TEXT(255) COLLATE NOCASE DEFAULT '', "libelle" TEXT(255) COLLATE NOCASE DEFAULT '', "montant" LONG DEFAULT 0, "date" DATETIME);
CREATE UNIQUE INDEX "rsp_dre_data.num" ON "rsp_dre_data" ("num");
INSERT INTO "rsp_dre_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "impaye_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_patient" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "num_recette" LONG DEFAULT 0, "num_origine" LONG DEFAULT 0, "type_origine" SHORT DEFAULT 0, "date" DATETIME, "date_emis" DATETIME, "montant" LONG DEFAULT 0, "montant_fse" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "code_fse" TEXT(255) COLLATE NOCASE DEFAULT '', "fse_signe" SHORT DEFAULT 0, "num_id_facture" TEXT(255) COLLATE NOCASE DEFAULT '', "nb_essai" SHORT DEFAULT 0, "num_lot" LONG DEFAULT 0, "num_fse_lot" LONG DEFAULT 0, "critere_lot" SHORT DEFAULT 0, "commentaire" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "impaye_data.num" ON "impaye_data" ("num");
CREATE INDEX "impaye_data.num_patient" ON "impaye_data" ("num_patient");
CREATE INDEX "impaye_data.num_recette" ON "impaye_data" ("num_recette");
CREATE INDEX "impaye_data.num_origine" ON "impaye_data" ("num_origine");
CREATE INDEX "impaye_data.type_origine-num_origine" ON "impaye_data" ("type_origine", "num_origine");
CREATE INDEX "impaye_data.num_medecin-date-num_recette" ON "impaye_data" ("num_medecin", "date", "num_recette");
INSERT INTO "impaye_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "paiement_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_recette" LONG DEFAULT 0, "num_patient" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "montant" LONG DEFAULT 0, "mode" SHORT DEFAULT 0, "date_depot" DATETIME, "paye" BIT DEFAULT 0, "s" MEMO COLLATE NOCASE DEFAULT '', "compta" BIT DEFAULT 0);
CREATE UNIQUE INDEX "paiement_data.num" ON "paiement_data" ("num");
CREATE INDEX "paiement_data.num_recette" ON "paiement_data" ("num_recette");
CREATE INDEX "paiement_data.num_patient" ON "paiement_data" ("num_patient");
CREATE INDEX "paiement_data.num_medecin-date_depot-num" ON "paiement_data" ("num_medecin", "date_depot", "num");
INSERT INTO "paiement_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "rec_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_patient" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "num_recette" LONG DEFAULT 0, "num_origine" LONG DEFAULT 0, "type_origine" SHORT DEFAULT 0, "date" DATETIME, "montant" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "prenom" TEXT(255) COLLATE NOCASE DEFAULT '', "impaye" BIT DEFAULT 0, "compta" BIT DEFAULT 0, "flag" BIT DEFAULT 0);
CREATE UNIQUE INDEX "rec_data.num" ON "rec_data" ("num");
CREATE INDEX "rec_data.num_patient" ON "rec_data" ("num_patient");
CREATE INDEX "rec_data.num_recette" ON "rec_data" ("num_recette");
CREATE INDEX "rec_data.num_patient-date" ON "rec_data" ("num_patient", "date");
CREATE INDEX "rec_data.type_origine-num_origine" ON "rec_data" ("type_origine", "num_origine");
CREATE INDEX "rec_data.num_medecin-date-num" ON "rec_data" ("num_medecin", "date", "num");
INSERT INTO "rec_data" ("num", "date") VALUES (0, '1900-01-01 00:00:00'), (1, '1900-01-01 00:00:00'), (100, '1900-01-01 00:00:00');
CREATE TABLE "serie_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_patient" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "num_consult" LONG DEFAULT 0, "num_exec" LONG DEFAULT 0, "num_complement" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "prenom" TEXT(255) COLLATE NOCASE DEFAULT '', "adr1" TEXT(255) COLLATE NOCASE DEFAULT '', "adr_rue" TEXT(255) COLLATE NOCASE DEFAULT '', "tel_pers" TEXT(255) COLLATE NOCASE DEFAULT '', "nom_med" TEXT(255) COLLATE NOCASE DEFAULT '', "id_med" TEXT(255) COLLATE NOCASE DEFAULT '', "tel_med" TEXT(255) COLLATE NOCASE DEFAULT '', "numidentification" TEXT(255) COLLATE NOCASE DEFAULT '', "date_prescription" DATETIME, "date_deb" DATETIME, "date_fin" DATETIME, "date_seance" DATETIME, "heure_seance" LONG DEFAULT 0, "compheure" TEXT(255) COLLATE NOCASE DEFAULT '', "duree" LONG DEFAULT 0, "acte" TEXT(255) COLLATE NOCASE DEFAULT '', "texte_acte" MEMO COLLATE NOCASE DEFAULT '', "montant_acte" LONG DEFAULT 0, "nb_seance" SHORT DEFAULT 0, "suivi" TEXT(255) COLLATE NOCASE DEFAULT '', "pointage" BIT DEFAULT 0, "cloture" BIT DEFAULT 0, "commentaire" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "serie_data.num" ON "serie_data" ("num");
CREATE INDEX "serie_data.num_patient" ON "serie_data" ("num_patient");
INSERT INTO "serie_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "seance_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_serie" LONG DEFAULT 0, "num_patient" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "num_consult" LONG DEFAULT 0, "num_exec" LONG DEFAULT 0, "num_complement" LONG DEFAULT 0, "num_rdv" LONG DEFAULT 0, "date_seance" DATETIME, "heure_seance" TEXT(255) COLLATE NOCASE DEFAULT '', "compheure" TEXT(255) COLLATE NOCASE DEFAULT '', "duree" TEXT(255) COLLATE NOCASE DEFAULT '', "acte" TEXT(255) COLLATE NOCASE DEFAULT '', "montant_acte" LONG DEFAULT 0, "suivi" TEXT(255) COLLATE NOCASE DEFAULT '', "pointage" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "seance_data.num" ON "seance_data" ("num");
CREATE INDEX "seance_data.num_serie" ON "seance_data" ("num_serie");
CREATE INDEX "seance_data.num_patient" ON "seance_data" ("num_patient");
INSERT INTO "seance_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "tournee_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_medecin" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "comp_pat" MEMO COLLATE NOCASE DEFAULT '', "comp_pat_tla" MEMO COLLATE NOCASE DEFAULT '', "comp_seance" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "tournee_data.num" ON "tournee_data" ("num");
INSERT INTO "tournee_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "dossier_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_patient" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "num_maquette" LONG DEFAULT 0, "num_dossier" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "date" DATETIME, "composition" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "dossier_data.num" ON "dossier_data" ("num");
CREATE INDEX "dossier_data.num_patient" ON "dossier_data" ("num_patient");
CREATE INDEX "dossier_data.num_dossier" ON "dossier_data" ("num_dossier");
INSERT INTO "dossier_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "feuillet_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_dossier" LONG DEFAULT 0, "num_patient" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "num_consult" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "date" DATETIME, "composition" MEMO COLLATE NOCASE DEFAULT '', "examen" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "feuillet_data.num" ON "feuillet_data" ("num");
CREATE INDEX "feuillet_data.num_dossier" ON "feuillet_data" ("num_dossier");
CREATE INDEX "feuillet_data.num_patient" ON "feuillet_data" ("num_patient");
CREATE INDEX "feuillet_data.num_consult" ON "feuillet_data" ("num_consult");
CREATE INDEX "feuillet_data.num_dossier-num_patient" ON "feuillet_data" ("num_dossier", "num_patient");
INSERT INTO "feuillet_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "dessin_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_patient" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "num_consult" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "titre" TEXT(255) COLLATE NOCASE DEFAULT '', "extension" TEXT(255) COLLATE NOCASE DEFAULT '', "date" DATETIME);
CREATE UNIQUE INDEX "dessin_data.num" ON "dessin_data" ("num");
CREATE INDEX "dessin_data.num_consult" ON "dessin_data" ("num_consult");
CREATE INDEX "dessin_data.num_patient" ON "dessin_data" ("num_patient");
INSERT INTO "dessin_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "image_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_patient" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "num_consult" LONG DEFAULT 0, "num_document" LONG DEFAULT 0, "num_origine" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "date" DATETIME, "date_preleve" DATETIME, "entete" MEMO COLLATE NOCASE DEFAULT '', "motif" MEMO COLLATE NOCASE DEFAULT '', "composition" MEMO COLLATE NOCASE DEFAULT '', "compte_rendu" MEMO COLLATE NOCASE DEFAULT '', "conclusion" MEMO COLLATE NOCASE DEFAULT '', "saisie" BIT DEFAULT 0);
CREATE UNIQUE INDEX "image_data.num" ON "image_data" ("num");
CREATE INDEX "image_data.num_consult" ON "image_data" ("num_consult");
CREATE INDEX "image_data.num_patient" ON "image_data" ("num_patient");
CREATE INDEX "image_data.num_document" ON "image_data" ("num_document");
CREATE INDEX "image_data.num_patient-date_preleve" ON "image_data" ("num_patient", "date_preleve");
INSERT INTO "image_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "bio_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_patient" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "num_consult" LONG DEFAULT 0, "num_document" LONG DEFAULT 0, "num_origine" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "date" DATETIME, "date_preleve" DATETIME, "entete" MEMO COLLATE NOCASE DEFAULT '', "composition" MEMO COLLATE NOCASE DEFAULT '', "bio_com" MEMO COLLATE NOCASE DEFAULT '', "saisie" BIT DEFAULT 0);
CREATE UNIQUE INDEX "bio_data.num" ON "bio_data" ("num");
CREATE INDEX "bio_data.num_consult" ON "bio_data" ("num_consult");
CREATE INDEX "bio_data.num_patient" ON "bio_data" ("num_patient");
CREATE INDEX "bio_data.num_document" ON "bio_data" ("num_document");
CREATE INDEX "bio_data.num_origine" ON "bio_data" ("num_origine");
CREATE INDEX "bio_data.num_patient-date_preleve" ON "bio_data" ("num_patient", "date_preleve");
INSERT INTO "bio_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "facture_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_patient" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "date" DATETIME, "montant" LONG DEFAULT 0, "texte" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "facture_data.num" ON "facture_data" ("num");
INSERT INTO "facture_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "hprim_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_patient" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "date" DATETIME, "texte" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "hprim_data.num" ON "hprim_data" ("num");
INSERT INTO "hprim_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "smtp_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_patient" LONG DEFAULT 0, "num_medecin" LONG DEFAULT 0, "date" DATETIME, "texte" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "smtp_data.num" ON "smtp_data" ("num");
INSERT INTO "smtp_data" ("num") VALUES (0), (1), (100);
CREATE TABLE "compteur_ssv" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_ssv" LONG DEFAULT 0);
CREATE UNIQUE INDEX "compteur_ssv.num" ON "compteur_ssv" ("num");
CREATE TABLE "vaccin_data" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_medecin" SHORT DEFAULT 0, "num_patient" SHORT DEFAULT 0, "libelle" TEXT(255) COLLATE NOCASE DEFAULT '', "DateInjection" DATETIME, "Commentaire" TEXT(255) COLLATE NOCASE DEFAULT '', "CodeCIS" TEXT(20) COLLATE NOCASE DEFAULT '', "NumInj" SHORT DEFAULT 0, "NumLot" TEXT(10) COLLATE NOCASE DEFAULT '', "ZoneInj" TEXT(50) COLLATE NOCASE DEFAULT '', "ModeInj" TEXT(50) COLLATE NOCASE DEFAULT '', "DateExpiration" DATETIME, "identDMP" TEXT(50) COLLATE NOCASE DEFAULT '', "statut" BYTE DEFAULT 0);
CREATE UNIQUE INDEX "vaccin_data.num" ON "vaccin_data" ("num");

CREATE TABLE __dao_meta (tbl TEXT COLLATE NOCASE, objet TEXT COLLATE NOCASE, prop TEXT COLLATE NOCASE, type INTEGER, valeur, PRIMARY KEY (tbl, objet, prop));
INSERT INTO __dao_meta VALUES
  ('patient_data', 'i:num', 'Primary', 1, -1),
  ('patient_data', '', 'sep_demo', 4, 100),
  ('patient_data', '', 'max_demo', 4, 100),
  ('patient_data', '', 'reparation', 3, 1),
  ('mutuelle_data', 'i:num', 'Primary', 1, -1),
  ('mutuelle_data', '', 'sep_demo', 4, 100),
  ('mutuelle_data', '', 'max_demo', 4, 100),
  ('mutuelle_data', '', 'reparation', 3, 1),
  ('fse_data', 'i:num', 'Primary', 1, -1),
  ('fse_data', '', 'sep_demo', 4, 100),
  ('fse_data', '', 'max_demo', 4, 100),
  ('fse_data', '', 'reparation', 3, 1),
  ('dre_data', 'i:num', 'Primary', 1, -1),
  ('dre_data', '', 'sep_demo', 4, 100),
  ('dre_data', '', 'max_demo', 4, 100),
  ('dre_data', '', 'reparation', 3, 1),
  ('lot_fse_data', 'i:num', 'Primary', 1, -1),
  ('lot_fse_data', '', 'sep_demo', 4, 100),
  ('lot_fse_data', '', 'max_demo', 4, 100),
  ('lot_fse_data', '', 'reparation', 3, 1),
  ('lot_dre_data', 'i:num', 'Primary', 1, -1),
  ('lot_dre_data', '', 'sep_demo', 4, 100),
  ('lot_dre_data', '', 'max_demo', 4, 100),
  ('lot_dre_data', '', 'reparation', 3, 1),
  ('fichier_fse_data', 'i:num', 'Primary', 1, -1),
  ('fichier_fse_data', '', 'sep_demo', 4, 100),
  ('fichier_fse_data', '', 'max_demo', 4, 100),
  ('fichier_fse_data', '', 'reparation', 3, 1),
  ('fichier_dre_data', 'i:num', 'Primary', 1, -1),
  ('fichier_dre_data', '', 'sep_demo', 4, 100),
  ('fichier_dre_data', '', 'max_demo', 4, 100),
  ('fichier_dre_data', '', 'reparation', 3, 1),
  ('fichier_arl_fse_data', 'i:num', 'Primary', 1, -1),
  ('fichier_arl_fse_data', '', 'sep_demo', 4, 100),
  ('fichier_arl_fse_data', '', 'max_demo', 4, 100),
  ('fichier_arl_fse_data', '', 'reparation', 3, 1),
  ('fichier_arl_dre_data', 'i:num', 'Primary', 1, -1),
  ('fichier_arl_dre_data', '', 'sep_demo', 4, 100),
  ('fichier_arl_dre_data', '', 'max_demo', 4, 100),
  ('fichier_arl_dre_data', '', 'reparation', 3, 1),
  ('fichier_rsp_fse_data', 'i:num', 'Primary', 1, -1),
  ('fichier_rsp_fse_data', '', 'sep_demo', 4, 100),
  ('fichier_rsp_fse_data', '', 'max_demo', 4, 100),
  ('fichier_rsp_fse_data', '', 'reparation', 3, 1),
  ('fichier_rsp_dre_data', 'i:num', 'Primary', 1, -1),
  ('fichier_rsp_dre_data', '', 'sep_demo', 4, 100),
  ('fichier_rsp_dre_data', '', 'max_demo', 4, 100),
  ('fichier_rsp_dre_data', '', 'reparation', 3, 1),
  ('arl_fse_data', 'i:num', 'Primary', 1, -1),
  ('arl_fse_data', '', 'sep_demo', 4, 100),
  ('arl_fse_data', '', 'max_demo', 4, 100),
  ('arl_fse_data', '', 'reparation', 3, 1),
  ('arl_dre_data', 'i:num', 'Primary', 1, -1),
  ('arl_dre_data', '', 'sep_demo', 4, 100),
  ('arl_dre_data', '', 'max_demo', 4, 100),
  ('arl_dre_data', '', 'reparation', 3, 1),
  ('rsp_fse_data', 'i:num', 'Primary', 1, -1),
  ('rsp_fse_data', '', 'sep_demo', 4, 100),
  ('rsp_fse_data', '', 'max_demo', 4, 100),
  ('rsp_fse_data', '', 'reparation', 3, 1),
  ('rsp_dre_data', 'i:num', 'Primary', 1, -1),
  ('rsp_dre_data', '', 'sep_demo', 4, 100),
  ('rsp_dre_data', '', 'max_demo', 4, 100),
  ('rsp_dre_data', '', 'reparation', 3, 1),
  ('impaye_data', 'i:num', 'Primary', 1, -1),
  ('impaye_data', '', 'sep_demo', 4, 100),
  ('impaye_data', '', 'max_demo', 4, 100),
  ('impaye_data', '', 'reparation', 3, 1),
  ('paiement_data', 'i:num', 'Primary', 1, -1),
  ('paiement_data', '', 'sep_demo', 4, 100),
  ('paiement_data', '', 'max_demo', 4, 100),
  ('paiement_data', '', 'reparation', 3, 1),
  ('rec_data', 'i:num', 'Primary', 1, -1),
  ('rec_data', '', 'sep_demo', 4, 100),
  ('rec_data', '', 'max_demo', 4, 100),
  ('rec_data', '', 'reparation', 3, 1),
  ('serie_data', 'i:num', 'Primary', 1, -1),
  ('serie_data', '', 'sep_demo', 4, 100),
  ('serie_data', '', 'max_demo', 4, 100),
  ('serie_data', '', 'reparation', 3, 1),
  ('seance_data', 'i:num', 'Primary', 1, -1),
  ('seance_data', '', 'sep_demo', 4, 100),
  ('seance_data', '', 'max_demo', 4, 100),
  ('seance_data', '', 'reparation', 3, 1),
  ('tournee_data', 'i:num', 'Primary', 1, -1),
  ('tournee_data', '', 'sep_demo', 4, 100),
  ('tournee_data', '', 'max_demo', 4, 100),
  ('tournee_data', '', 'reparation', 3, 1),
  ('dossier_data', 'i:num', 'Primary', 1, -1),
  ('dossier_data', '', 'sep_demo', 4, 100),
  ('dossier_data', '', 'max_demo', 4, 100),
  ('dossier_data', '', 'reparation', 3, 1),
  ('feuillet_data', 'i:num', 'Primary', 1, -1),
  ('feuillet_data', '', 'sep_demo', 4, 100),
  ('feuillet_data', '', 'max_demo', 4, 100),
  ('feuillet_data', '', 'reparation', 3, 1),
  ('dessin_data', 'i:num', 'Primary', 1, -1),
  ('dessin_data', '', 'sep_demo', 4, 100),
  ('dessin_data', '', 'max_demo', 4, 100),
  ('dessin_data', '', 'reparation', 3, 1),
  ('image_data', 'i:num', 'Primary', 1, -1),
  ('image_data', '', 'sep_demo', 4, 100),
  ('image_data', '', 'max_demo', 4, 100),
  ('image_data', '', 'reparation', 3, 1),
  ('bio_data', 'i:num', 'Primary', 1, -1),
  ('bio_data', '', 'sep_demo', 4, 100),
  ('bio_data', '', 'max_demo', 4, 100),
  ('bio_data', '', 'reparation', 3, 1),
  ('facture_data', 'i:num', 'Primary', 1, -1),
  ('facture_data', '', 'sep_demo', 4, 100),
  ('facture_data', '', 'max_demo', 4, 100),
  ('facture_data', '', 'reparation', 3, 1),
  ('hprim_data', 'i:num', 'Primary', 1, -1),
  ('hprim_data', '', 'sep_demo', 4, 100),
  ('hprim_data', '', 'max_demo', 4, 100),
  ('hprim_data', '', 'reparation', 3, 1),
  ('smtp_data', 'i:num', 'Primary', 1, -1),
  ('smtp_data', '', 'sep_demo', 4, 100),
  ('smtp_data', '', 'max_demo', 4, 100),
  ('smtp_data', '', 'reparation', 3, 1),
  ('compteur_ssv', 'i:num', 'Primary', 1, -1),
  ('vaccin_data', 'i:num', 'Primary', 1, -1);
-- The tables the program adds to the patients' base at its start (communTeltarex.NouveauxChampsBase, FonctionsCommunesIxraNixTeltarex).
CREATE TABLE "BioLigneExamen" ("id_lign_ex" INTEGER PRIMARY KEY AUTOINCREMENT, "id_lign_ex_type" DOUBLE, "libelle_lign_ex" TEXT(50) COLLATE NOCASE, "valeur_lign_ex" TEXT(50) COLLATE NOCASE, "unite_lign_ex" TEXT(50) COLLATE NOCASE, "max_lign_ex" TEXT(50) COLLATE NOCASE, "min_lign_ex" TEXT(50) COLLATE NOCASE, "comment_lign_ex" MEMO COLLATE NOCASE, "id_exam" DOUBLE, "id_lign_ex_liee" SHORT, "code_loinc" TEXT(8) COLLATE NOCASE, "presc_lign_ex" DATETIME, "result_lign_ex" DATETIME);
CREATE UNIQUE INDEX "BioLigneExamen.id_lign_ex" ON "BioLigneExamen" ("id_lign_ex");
CREATE TABLE "BioPreferencesVariables" ("loinc_code" TEXT(8) COLLATE NOCASE, "unite_lign_ex" TEXT(50) COLLATE NOCASE);
