-- basecom.mdb: the common base (doctors, lists, SESAM-Vitale reference tables).
-- Made into basecom.mdb by make-data.sh (the DAO stand-in's SQLite layout; proprietes.sql adds the table properties).
-- num is the tables' counter (AutoNumber: a record begun with AddNew has the next one, as the code
-- expects); the version tables number their rows themselves.
-- Rows 0 and 1 are the control rows the code falls back on (SelEnrTb; patient 1: no patient), cancelled
-- so that no list shows them; in the data tables row 100, their sep_demo, separates them from the
-- user's rows, which the code numbers from 101.

CREATE TABLE "version" ("num" LONG DEFAULT 0, "version" SHORT DEFAULT 0, "date" DATETIME, "commentaire" MEMO COLLATE NOCASE DEFAULT '', "flg" LONG DEFAULT 0, "euro" BIT DEFAULT 0);
CREATE INDEX "version.num" ON "version" ("num");
INSERT INTO version (num, version, "date", commentaire) SELECT 0, majeur, datetime('now', 'localtime'), 'Démo' FROM _v;
INSERT INTO version (num, version, "date", commentaire) SELECT 1, sous_version, datetime('now', 'localtime'), '' FROM _v;
CREATE TABLE "medecin_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "prenom" TEXT(255) COLLATE NOCASE DEFAULT '', "initiale" TEXT(255) COLLATE NOCASE DEFAULT '', "situation" TEXT(255) COLLATE NOCASE DEFAULT '', "adr" MEMO COLLATE NOCASE DEFAULT '', "annule" BIT DEFAULT 0, "num_compte" TEXT(255) COLLATE NOCASE DEFAULT '', "num_radiation" TEXT(255) COLLATE NOCASE DEFAULT '', "code_key" TEXT(255) COLLATE NOCASE DEFAULT '', "code" TEXT(255) COLLATE NOCASE DEFAULT '', "code_2035" TEXT(255) COLLATE NOCASE DEFAULT '', "carte_cps" MEMO COLLATE NOCASE DEFAULT '', "numidentification" TEXT(255) COLLATE NOCASE DEFAULT '', "numidfacture" TEXT(255) COLLATE NOCASE DEFAULT '', "raisonsociale" TEXT(255) COLLATE NOCASE DEFAULT '', "siren" TEXT(255) COLLATE NOCASE DEFAULT '', "num_specialite" SHORT DEFAULT 0, "secteur" SHORT DEFAULT 0, "zone_tarif" SHORT DEFAULT 0, "zone_ik" SHORT DEFAULT 0, "agrement1" SHORT DEFAULT 0, "agrement2" SHORT DEFAULT 0, "agrement3" SHORT DEFAULT 0, "caisse_ps" TEXT(255) COLLATE NOCASE DEFAULT '', "exercice" TEXT(255) COLLATE NOCASE DEFAULT '', "option_coord" BIT DEFAULT 0, "parcours" TEXT(255) COLLATE NOCASE DEFAULT '', "prescripteur_ratp" BIT DEFAULT 0, "num_patient" LONG DEFAULT 0, "num_patient_double" LONG DEFAULT 0, "auxiliaire" BIT DEFAULT 0, "autorisationcpe" BIT DEFAULT 0, "flg_cpe" BIT DEFAULT 0, "autorisationins" BIT DEFAULT 0, "autorisationserviceins" BIT DEFAULT 0, "subpsc" TEXT(10) COLLATE NOCASE DEFAULT '', "rgpd" MEMO COLLATE NOCASE DEFAULT '', "banque" MEMO COLLATE NOCASE DEFAULT '', "tiers_payant" MEMO COLLATE NOCASE DEFAULT '', "motif" MEMO COLLATE NOCASE DEFAULT '', "date" DATETIME, "entete_ordo" MEMO COLLATE NOCASE DEFAULT '', "entete_ordo_ald" MEMO COLLATE NOCASE DEFAULT '', "entete_courrier" MEMO COLLATE NOCASE DEFAULT '', "entete_ordo_printer" MEMO COLLATE NOCASE DEFAULT '', "entete_ordo_ald_printer" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "medecin_base.num" ON "medecin_base" ("num");
CREATE TABLE "var_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "num_rmo" LONG DEFAULT 0, "Cache1" BIT DEFAULT 0, "annule" BIT DEFAULT 0, "classe" SHORT DEFAULT 0, "unite" TEXT(255) COLLATE NOCASE DEFAULT '', "descriptif" MEMO COLLATE NOCASE DEFAULT '', "texte" MEMO COLLATE NOCASE DEFAULT '', "age1" SHORT DEFAULT 0, "age2" SHORT DEFAULT 0, "sexe" SHORT DEFAULT 0, "inter1" SHORT DEFAULT 0, "inter2" SHORT DEFAULT 0, "physio" MEMO COLLATE NOCASE DEFAULT '', "test" BIT DEFAULT 0, "salarie" BIT DEFAULT 0, "num_specialite" SHORT DEFAULT 0, "numidfacture" TEXT(255) COLLATE NOCASE DEFAULT '', "prenom" TEXT(255) COLLATE NOCASE DEFAULT '', "titre_cache" BIT DEFAULT 0, "libelle_ordo" TEXT(255) COLLATE NOCASE DEFAULT '', "lettre_clef" TEXT(255) COLLATE NOCASE DEFAULT '', "coeff" DOUBLE DEFAULT 0, "prix" LONG DEFAULT 0, "base_remboursement" LONG DEFAULT 0, "agrement" TEXT(255) COLLATE NOCASE DEFAULT '', "cip" TEXT(255) COLLATE NOCASE DEFAULT '', "num_forme" LONG DEFAULT 0, "couleur" TEXT(255) COLLATE NOCASE DEFAULT '', "calcul" TEXT(255) COLLATE NOCASE DEFAULT '', "param1" TEXT(255) COLLATE NOCASE DEFAULT '', "param2" TEXT(255) COLLATE NOCASE DEFAULT '', "liste_detaillee" BIT DEFAULT 0, "non_prescriptible" BIT DEFAULT 0, "rmo" BIT DEFAULT 0, "saisie" BIT DEFAULT 0, "suivie" BIT DEFAULT 0, "unique" BIT DEFAULT 0, "clasthe00" TEXT(255) COLLATE NOCASE DEFAULT '', "clasthe01" LONG DEFAULT 0, "clasthe02" TEXT(255) COLLATE NOCASE DEFAULT '', "clasthe03" TEXT(255) COLLATE NOCASE DEFAULT '', "clasthe04" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "var_base.num" ON "var_base" ("num");
CREATE INDEX "var_base.annule-nom" ON "var_base" ("annule", "nom");
CREATE INDEX "var_base.nom" ON "var_base" ("nom");
INSERT INTO "var_base" ("num", "annule") VALUES (0, -1), (1, -1);
CREATE TABLE "var_maq_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "num_rmo" LONG DEFAULT 0, "Cache1" BIT DEFAULT 0, "annule" BIT DEFAULT 0, "unite" TEXT(255) COLLATE NOCASE DEFAULT '', "descriptif" MEMO COLLATE NOCASE DEFAULT '', "texte" MEMO COLLATE NOCASE DEFAULT '', "age1" SHORT DEFAULT 0, "age2" SHORT DEFAULT 0, "sexe" SHORT DEFAULT 0, "inter1" SHORT DEFAULT 0, "inter2" SHORT DEFAULT 0, "physio" MEMO COLLATE NOCASE DEFAULT '', "test" BIT DEFAULT 0, "salarie" BIT DEFAULT 0, "num_specialite" SHORT DEFAULT 0, "numidfacture" TEXT(255) COLLATE NOCASE DEFAULT '', "prenom" TEXT(255) COLLATE NOCASE DEFAULT '', "titre_cache" BIT DEFAULT 0, "libelle_ordo" TEXT(255) COLLATE NOCASE DEFAULT '', "lettre_clef" TEXT(255) COLLATE NOCASE DEFAULT '', "coeff" DOUBLE DEFAULT 0, "prix" LONG DEFAULT 0, "base_remboursement" LONG DEFAULT 0, "agrement" TEXT(255) COLLATE NOCASE DEFAULT '', "cip" TEXT(255) COLLATE NOCASE DEFAULT '', "num_forme" LONG DEFAULT 0, "couleur" TEXT(255) COLLATE NOCASE DEFAULT '', "calcul" TEXT(255) COLLATE NOCASE DEFAULT '', "param1" TEXT(255) COLLATE NOCASE DEFAULT '', "param2" TEXT(255) COLLATE NOCASE DEFAULT '', "liste_detaillee" BIT DEFAULT 0, "non_prescriptible" BIT DEFAULT 0, "rmo" BIT DEFAULT 0, "saisie" BIT DEFAULT 0, "suivie" BIT DEFAULT 0, "unique" BIT DEFAULT 0, "clasthe00" TEXT(255) COLLATE NOCASE DEFAULT '', "clasthe01" LONG DEFAULT 0, "clasthe02" TEXT(255) COLLATE NOCASE DEFAULT '', "clasthe03" TEXT(255) COLLATE NOCASE DEFAULT '', "clasthe04" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "var_maq_base.num" ON "var_maq_base" ("num");
CREATE INDEX "var_maq_base.annule-nom" ON "var_maq_base" ("annule", "nom");
CREATE INDEX "var_maq_base.nom" ON "var_maq_base" ("nom");
INSERT INTO "var_maq_base" ("num", "annule") VALUES (0, -1), (1, -1);
CREATE TABLE "bio_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "num_rmo" LONG DEFAULT 0, "Cache1" BIT DEFAULT 0, "code" TEXT(20) COLLATE NOCASE DEFAULT '', "annule" BIT DEFAULT 0, "unite" TEXT(255) COLLATE NOCASE DEFAULT '', "descriptif" MEMO COLLATE NOCASE DEFAULT '', "texte" MEMO COLLATE NOCASE DEFAULT '', "age1" SHORT DEFAULT 0, "age2" SHORT DEFAULT 0, "sexe" SHORT DEFAULT 0, "inter1" SHORT DEFAULT 0, "inter2" SHORT DEFAULT 0, "physio" MEMO COLLATE NOCASE DEFAULT '', "test" BIT DEFAULT 0, "salarie" BIT DEFAULT 0, "num_specialite" SHORT DEFAULT 0, "titre_cache" BIT DEFAULT 0, "libelle_ordo" TEXT(255) COLLATE NOCASE DEFAULT '', "lettre_clef" TEXT(255) COLLATE NOCASE DEFAULT '', "coeff" DOUBLE DEFAULT 0, "prix" LONG DEFAULT 0, "base_remboursement" LONG DEFAULT 0, "agrement" TEXT(255) COLLATE NOCASE DEFAULT '', "cip" TEXT(255) COLLATE NOCASE DEFAULT '', "num_forme" LONG DEFAULT 0, "couleur" TEXT(255) COLLATE NOCASE DEFAULT '', "calcul" TEXT(255) COLLATE NOCASE DEFAULT '', "param1" TEXT(255) COLLATE NOCASE DEFAULT '', "param2" TEXT(255) COLLATE NOCASE DEFAULT '', "liste_detaillee" BIT DEFAULT 0, "non_prescriptible" BIT DEFAULT 0, "rmo" BIT DEFAULT 0, "saisie" BIT DEFAULT 0, "suivie" BIT DEFAULT 0, "unique" BIT DEFAULT 0, "type" SHORT DEFAULT 0, "clasthe00" LONG DEFAULT 0, "clasthe01" LONG DEFAULT 0, "clasthe02" TEXT(255) COLLATE NOCASE DEFAULT '', "clasthe03" TEXT(255) COLLATE NOCASE DEFAULT '', "clasthe04" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "bio_base.num" ON "bio_base" ("num");
CREATE INDEX "bio_base.annule-nom" ON "bio_base" ("annule", "nom");
CREATE INDEX "bio_base.nom" ON "bio_base" ("nom");
INSERT INTO "bio_base" ("num", "annule") VALUES (0, -1), (1, -1);
INSERT INTO "bio_base" ("num", "nom", "clasthe01") VALUES (2, 'NUMERATION FORMULE SANGUINE', 2), (3, 'GLYCEMIE A JEUN', 3), (4, 'BILAN LIPIDIQUE', 3);
CREATE TABLE "para_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "num_rmo" LONG DEFAULT 0, "Cache1" BIT DEFAULT 0, "annule" BIT DEFAULT 0, "unite" TEXT(255) COLLATE NOCASE DEFAULT '', "descriptif" MEMO COLLATE NOCASE DEFAULT '', "texte" MEMO COLLATE NOCASE DEFAULT '', "titre_cache" BIT DEFAULT 0, "libelle_ordo" TEXT(255) COLLATE NOCASE DEFAULT '', "lettre_clef" TEXT(255) COLLATE NOCASE DEFAULT '', "coeff" DOUBLE DEFAULT 0, "prix" LONG DEFAULT 0, "base_remboursement" LONG DEFAULT 0, "agrement" TEXT(255) COLLATE NOCASE DEFAULT '', "cip" TEXT(255) COLLATE NOCASE DEFAULT '', "num_forme" LONG DEFAULT 0, "couleur" TEXT(255) COLLATE NOCASE DEFAULT '', "calcul" TEXT(255) COLLATE NOCASE DEFAULT '', "param1" TEXT(255) COLLATE NOCASE DEFAULT '', "param2" TEXT(255) COLLATE NOCASE DEFAULT '', "liste_detaillee" BIT DEFAULT 0, "non_prescriptible" BIT DEFAULT 0, "rmo" BIT DEFAULT 0, "saisie" BIT DEFAULT 0, "suivie" BIT DEFAULT 0, "unique" BIT DEFAULT 0, "clasthe00" LONG DEFAULT 0, "clasthe01" LONG DEFAULT 0, "clasthe02" TEXT(255) COLLATE NOCASE DEFAULT '', "clasthe03" TEXT(255) COLLATE NOCASE DEFAULT '', "clasthe04" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "para_base.num" ON "para_base" ("num");
CREATE INDEX "para_base.annule-nom" ON "para_base" ("annule", "nom");
CREATE INDEX "para_base.nom" ON "para_base" ("nom");
INSERT INTO "para_base" ("num", "annule") VALUES (0, -1), (1, -1);
INSERT INTO "para_base" ("num", "nom", "clasthe01") VALUES (2, 'SEANCES DE KINESITHERAPIE', 2), (3, 'SOINS INFIRMIERS A DOMICILE', 3);
CREATE TABLE "image_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "num_rmo" LONG DEFAULT 0, "Cache1" BIT DEFAULT 0, "annule" BIT DEFAULT 0, "unite" TEXT(255) COLLATE NOCASE DEFAULT '', "descriptif" MEMO COLLATE NOCASE DEFAULT '', "texte" MEMO COLLATE NOCASE DEFAULT '', "titre_cache" BIT DEFAULT 0, "libelle_ordo" TEXT(255) COLLATE NOCASE DEFAULT '', "lettre_clef" TEXT(255) COLLATE NOCASE DEFAULT '', "coeff" DOUBLE DEFAULT 0, "prix" LONG DEFAULT 0, "base_remboursement" LONG DEFAULT 0, "agrement" TEXT(255) COLLATE NOCASE DEFAULT '', "cip" TEXT(255) COLLATE NOCASE DEFAULT '', "num_forme" LONG DEFAULT 0, "couleur" TEXT(255) COLLATE NOCASE DEFAULT '', "calcul" TEXT(255) COLLATE NOCASE DEFAULT '', "param1" TEXT(255) COLLATE NOCASE DEFAULT '', "param2" TEXT(255) COLLATE NOCASE DEFAULT '', "liste_detaillee" BIT DEFAULT 0, "non_prescriptible" BIT DEFAULT 0, "rmo" BIT DEFAULT 0, "saisie" BIT DEFAULT 0, "suivie" BIT DEFAULT 0, "unique" BIT DEFAULT 0, "clasthe00" LONG DEFAULT 0, "clasthe01" LONG DEFAULT 0, "clasthe02" TEXT(255) COLLATE NOCASE DEFAULT '', "clasthe03" TEXT(255) COLLATE NOCASE DEFAULT '', "clasthe04" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "image_base.num" ON "image_base" ("num");
CREATE INDEX "image_base.annule-nom" ON "image_base" ("annule", "nom");
CREATE INDEX "image_base.nom" ON "image_base" ("nom");
INSERT INTO "image_base" ("num", "annule") VALUES (0, -1), (1, -1);
INSERT INTO "image_base" ("num", "nom", "clasthe01") VALUES (2, 'RADIOGRAPHIE DU THORAX', 2), (3, 'ECHOGRAPHIE ABDOMINALE', 3);
CREATE TABLE "med_bis_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "num_rmo" LONG DEFAULT 0, "Cache1" BIT DEFAULT 0, "annule" BIT DEFAULT 0, "numMed" TEXT(13) COLLATE NOCASE DEFAULT '', "unite" TEXT(255) COLLATE NOCASE DEFAULT '', "descriptif" MEMO COLLATE NOCASE DEFAULT '', "texte" MEMO COLLATE NOCASE DEFAULT '', "titre_cache" BIT DEFAULT 0, "libelle_ordo" TEXT(255) COLLATE NOCASE DEFAULT '', "lettre_clef" TEXT(255) COLLATE NOCASE DEFAULT '', "coeff" DOUBLE DEFAULT 0, "prix" LONG DEFAULT 0, "base_remboursement" LONG DEFAULT 0, "agrement" TEXT(255) COLLATE NOCASE DEFAULT '', "cip" TEXT(255) COLLATE NOCASE DEFAULT '', "num_forme" LONG DEFAULT 0, "couleur" TEXT(255) COLLATE NOCASE DEFAULT '', "calcul" TEXT(255) COLLATE NOCASE DEFAULT '', "param1" TEXT(255) COLLATE NOCASE DEFAULT '', "param2" TEXT(255) COLLATE NOCASE DEFAULT '', "liste_detaillee" BIT DEFAULT 0, "non_prescriptible" BIT DEFAULT 0, "rmo" BIT DEFAULT 0, "saisie" BIT DEFAULT 0, "suivie" BIT DEFAULT 0, "unique" BIT DEFAULT 0, "clasthe00" TEXT(255) COLLATE NOCASE DEFAULT '', "clasthe01" LONG DEFAULT 0, "clasthe02" TEXT(255) COLLATE NOCASE DEFAULT '', "clasthe03" TEXT(255) COLLATE NOCASE DEFAULT '', "clasthe04" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "med_bis_base.num" ON "med_bis_base" ("num");
CREATE INDEX "med_bis_base.annule-nom" ON "med_bis_base" ("annule", "nom");
CREATE INDEX "med_bis_base.nom" ON "med_bis_base" ("nom");
INSERT INTO "med_bis_base" ("num", "annule") VALUES (0, -1), (1, -1);
CREATE TABLE "bio_clasthe01" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "com_pat" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "bio_clasthe01.num" ON "bio_clasthe01" ("num");
CREATE INDEX "bio_clasthe01.nom" ON "bio_clasthe01" ("nom");
INSERT INTO "bio_clasthe01" ("num") VALUES (0), (1);
INSERT INTO "bio_clasthe01" ("num", "nom") VALUES (2, 'HEMATOLOGIE'), (3, 'BIOCHIMIE');
CREATE TABLE "para_clasthe01" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "com_pat" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "para_clasthe01.num" ON "para_clasthe01" ("num");
CREATE INDEX "para_clasthe01.nom" ON "para_clasthe01" ("nom");
INSERT INTO "para_clasthe01" ("num") VALUES (0), (1);
INSERT INTO "para_clasthe01" ("num", "nom") VALUES (2, 'KINESITHERAPIE'), (3, 'SOINS INFIRMIERS');
CREATE TABLE "image_clasthe01" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "com_pat" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "image_clasthe01.num" ON "image_clasthe01" ("num");
CREATE INDEX "image_clasthe01.nom" ON "image_clasthe01" ("nom");
INSERT INTO "image_clasthe01" ("num") VALUES (0), (1);
INSERT INTO "image_clasthe01" ("num", "nom") VALUES (2, 'RADIOLOGIE'), (3, 'ECHOGRAPHIE');
CREATE TABLE "ant_variable" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "texte" MEMO COLLATE NOCASE DEFAULT '', "numt4n" LONG DEFAULT 0, "age1" SHORT DEFAULT 0, "age2" SHORT DEFAULT 0, "sexe" SHORT DEFAULT 0, "inter1" SHORT DEFAULT 0, "inter2" SHORT DEFAULT 0, "physio" MEMO COLLATE NOCASE DEFAULT '', "test" BIT DEFAULT 0, "salarie" BIT DEFAULT 0, "num_specialite" SHORT DEFAULT 0, "numidfacture" TEXT(255) COLLATE NOCASE DEFAULT '', "prenom" TEXT(255) COLLATE NOCASE DEFAULT '', "n1" LONG DEFAULT 0, "n2" LONG DEFAULT 0, "n3" LONG DEFAULT 0, "int" SHORT DEFAULT 0);
CREATE UNIQUE INDEX "ant_variable.num" ON "ant_variable" ("num");
CREATE INDEX "ant_variable.nom" ON "ant_variable" ("nom");
CREATE TABLE "rmo_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "texte" MEMO COLLATE NOCASE DEFAULT '', "age1" SHORT DEFAULT 0, "age2" SHORT DEFAULT 0, "sexe" SHORT DEFAULT 0, "inter1" SHORT DEFAULT 0, "inter2" SHORT DEFAULT 0, "physio" MEMO COLLATE NOCASE DEFAULT '', "test" BIT DEFAULT 0, "salarie" BIT DEFAULT 0, "num_specialite" SHORT DEFAULT 0, "numidfacture" TEXT(255) COLLATE NOCASE DEFAULT '', "prenom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "rmo_base.num" ON "rmo_base" ("num");
CREATE INDEX "rmo_base.nom" ON "rmo_base" ("nom");
CREATE TABLE "prescripteur_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "prenom" TEXT(255) COLLATE NOCASE DEFAULT '', "nom_prenom" TEXT(255) COLLATE NOCASE DEFAULT '', "numidfacture" TEXT(255) COLLATE NOCASE DEFAULT '', "num_specialite" SHORT DEFAULT 0, "telephone" TEXT(255) COLLATE NOCASE DEFAULT '', "texte" MEMO COLLATE NOCASE DEFAULT '', "age1" SHORT DEFAULT 0, "age2" SHORT DEFAULT 0, "sexe" SHORT DEFAULT 0, "inter1" SHORT DEFAULT 0, "inter2" SHORT DEFAULT 0, "physio" MEMO COLLATE NOCASE DEFAULT '', "test" BIT DEFAULT 0, "salarie" BIT DEFAULT 0);
CREATE UNIQUE INDEX "prescripteur_base.num" ON "prescripteur_base" ("num");
CREATE INDEX "prescripteur_base.nom" ON "prescripteur_base" ("nom");
CREATE TABLE "cour_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "annule" BIT DEFAULT 0, "texte" MEMO COLLATE NOCASE DEFAULT '', "typedoc" TEXT(20) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "cour_base.num" ON "cour_base" ("num");
CREATE INDEX "cour_base.nom" ON "cour_base" ("nom");
INSERT INTO "cour_base" ("num", "annule") VALUES (0, -1), (1, -1);
CREATE TABLE "cour_rubrique" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "annule" BIT DEFAULT 0);
CREATE UNIQUE INDEX "cour_rubrique.num" ON "cour_rubrique" ("num");
CREATE INDEX "cour_rubrique.nom" ON "cour_rubrique" ("nom");
CREATE TABLE "cour_relation" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num1" LONG DEFAULT 0, "num2" LONG DEFAULT 0, "type" SHORT DEFAULT 0);
CREATE UNIQUE INDEX "cour_relation.num" ON "cour_relation" ("num");
CREATE INDEX "cour_relation.num1" ON "cour_relation" ("num1");
CREATE INDEX "cour_relation.num2" ON "cour_relation" ("num2");
CREATE INDEX "cour_relation.num1-num2-type" ON "cour_relation" ("num1", "num2", "type");
CREATE TABLE "cour_marque" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "interne" BIT DEFAULT 0, "param1" TEXT(255) COLLATE NOCASE DEFAULT '', "t_1_deb" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "cour_marque.num" ON "cour_marque" ("num");
CREATE INDEX "cour_marque.nom" ON "cour_marque" ("nom");
CREATE TABLE "maquette_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "annule" BIT DEFAULT 0, "date" DATETIME, "composition_dossier" MEMO COLLATE NOCASE DEFAULT '', "composition_feuillet" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "maquette_base.num" ON "maquette_base" ("num");
CREATE INDEX "maquette_base.nom" ON "maquette_base" ("nom");
INSERT INTO "maquette_base" ("num", "annule") VALUES (0, -1), (1, 0);
CREATE TABLE "repertoire_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "prenom" TEXT(255) COLLATE NOCASE DEFAULT '', "titre" TEXT(255) COLLATE NOCASE DEFAULT '', "adr" MEMO COLLATE NOCASE DEFAULT '', "adr2" TEXT(255) COLLATE NOCASE DEFAULT '', "tel_buro" TEXT(255) COLLATE NOCASE DEFAULT '', "tel_pers" TEXT(255) COLLATE NOCASE DEFAULT '', "numidentification" TEXT(255) COLLATE NOCASE DEFAULT '', "numidfacture" TEXT(255) COLLATE NOCASE DEFAULT '', "identifiant" TEXT(20) COLLATE NOCASE DEFAULT '', "siren" TEXT(255) COLLATE NOCASE DEFAULT '', "divers" MEMO COLLATE NOCASE DEFAULT '', "comm" MEMO COLLATE NOCASE DEFAULT '', "annule" BIT DEFAULT 0);
CREATE UNIQUE INDEX "repertoire_base.num" ON "repertoire_base" ("num");
CREATE INDEX "repertoire_base.nom" ON "repertoire_base" ("nom");
CREATE TABLE "glossaire_titre" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "texte" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "glossaire_titre.num" ON "glossaire_titre" ("num");
CREATE TABLE "aide_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "liaison" TEXT(255) COLLATE NOCASE DEFAULT '', "texte" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "aide_base.num" ON "aide_base" ("num");
CREATE TABLE "recherche_critere" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "texte" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "recherche_critere.num" ON "recherche_critere" ("num");
INSERT INTO "recherche_critere" ("num") VALUES (0), (1);
CREATE TABLE "ssv_prestation_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "libelle" TEXT(255) COLLATE NOCASE DEFAULT '', "num_prestation" LONG DEFAULT 0, "num_specialite" SHORT DEFAULT 0, "coeff" DOUBLE DEFAULT 0, "min" LONG DEFAULT 0, "montant_ss_av" LONG DEFAULT 0, "montant_ss_ap" LONG DEFAULT 0, "date_ssv" DATETIME DEFAULT '1900-01-01 00:00:00', "datefin_ssv" DATETIME);
CREATE UNIQUE INDEX "ssv_prestation_base.num" ON "ssv_prestation_base" ("num");
CREATE INDEX "ssv_prestation_base.nom" ON "ssv_prestation_base" ("nom");
INSERT INTO "ssv_prestation_base" ("num", "datefin_ssv") VALUES (0, '1900-01-01 00:00:00'), (1, '1900-01-01 00:00:00');
CREATE INDEX "ssv_prestation_base.num_specialite-num_prestation" ON "ssv_prestation_base" ("num_specialite", "num_prestation");
CREATE TABLE "ssv_specialite_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "cps_valide" BIT DEFAULT 0, "date_ssv" DATETIME, "num_prestation" LONG DEFAULT 0, "num_specialite" SHORT DEFAULT 0, "nuit_av" LONG DEFAULT 0, "nuit_ap" LONG DEFAULT 0, "dimanche_av" LONG DEFAULT 0, "dimanche_ap" LONG DEFAULT 0);
CREATE UNIQUE INDEX "ssv_specialite_base.num" ON "ssv_specialite_base" ("num");
CREATE INDEX "ssv_specialite_base.nom" ON "ssv_specialite_base" ("nom");
CREATE INDEX "ssv_specialite_base.num_specialite-num_prestation" ON "ssv_specialite_base" ("num_specialite", "num_prestation");
CREATE TABLE "ssv_specialite_prestation" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_specialite" SHORT DEFAULT 0, "num_prestation" LONG DEFAULT 0);
CREATE UNIQUE INDEX "ssv_specialite_prestation.num" ON "ssv_specialite_prestation" ("num");
CREATE INDEX "ssv_specialite_prestation.num_specialite" ON "ssv_specialite_prestation" ("num_specialite");
CREATE INDEX "ssv_specialite_prestation.num_specialite-num_prestation" ON "ssv_specialite_prestation" ("num_specialite", "num_prestation");
CREATE TABLE "ssv_remboursement_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "num_prestation" LONG DEFAULT 0, "num_regime" LONG DEFAULT 0, "taux" DOUBLE DEFAULT 0);
CREATE UNIQUE INDEX "ssv_remboursement_base.num" ON "ssv_remboursement_base" ("num");
CREATE TABLE "ssv_remboursement_base_aux" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "num_prestation" LONG DEFAULT 0, "num_regime" LONG DEFAULT 0, "taux" DOUBLE DEFAULT 0);
CREATE UNIQUE INDEX "ssv_remboursement_base_aux.num" ON "ssv_remboursement_base_aux" ("num");
CREATE TABLE "ssv_regime_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "phase" SHORT DEFAULT 0, "perso" BIT DEFAULT 0, "type_destinataire" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_regime_base.num" ON "ssv_regime_base" ("num");
CREATE INDEX "ssv_regime_base.nom" ON "ssv_regime_base" ("nom");
CREATE TABLE "ssv_regime_caisse_centre" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_regime" LONG DEFAULT 0, "num_caisse" LONG DEFAULT 0, "num_centre" LONG DEFAULT 0, "num_organisme" TEXT(255) COLLATE NOCASE DEFAULT '', "num_informatique" TEXT(255) COLLATE NOCASE DEFAULT '', "libelle" TEXT(255) COLLATE NOCASE DEFAULT '', "message" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_regime_caisse_centre.num" ON "ssv_regime_caisse_centre" ("num");
CREATE INDEX "ssv_regime_caisse_centre.num_regime" ON "ssv_regime_caisse_centre" ("num_regime");
CREATE INDEX "ssv_regime_caisse_centre.num_regime-num_caisse-num_centre" ON "ssv_regime_caisse_centre" ("num_regime", "num_caisse", "num_centre");
CREATE TABLE "ssv_centre_service_AMC" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_centre_service_AMC.num" ON "ssv_centre_service_AMC" ("num");
CREATE TABLE "ssv_zone_tarif_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "code_convention" SHORT DEFAULT 0, "code_zone" SHORT DEFAULT 0);
CREATE UNIQUE INDEX "ssv_zone_tarif_base.num" ON "ssv_zone_tarif_base" ("num");
CREATE INDEX "ssv_zone_tarif_base.code_convention-code_zone" ON "ssv_zone_tarif_base" ("code_convention", "code_zone");
CREATE TABLE "ssv_zone_ik_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_zone_ik_base.num" ON "ssv_zone_ik_base" ("num");
CREATE INDEX "ssv_zone_ik_base.nom" ON "ssv_zone_ik_base" ("nom");
CREATE TABLE "ssv_entente_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_entente_base.num" ON "ssv_entente_base" ("num");
CREATE INDEX "ssv_entente_base.nom" ON "ssv_entente_base" ("nom");
CREATE TABLE "ssv_convention_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_convention_base.num" ON "ssv_convention_base" ("num");
CREATE INDEX "ssv_convention_base.nom" ON "ssv_convention_base" ("nom");
CREATE TABLE "ssv_agrement_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_agrement_base.num" ON "ssv_agrement_base" ("num");
CREATE INDEX "ssv_agrement_base.nom" ON "ssv_agrement_base" ("nom");
CREATE TABLE "ssv_civilite_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_civilite_base.num" ON "ssv_civilite_base" ("num");
CREATE INDEX "ssv_civilite_base.nom" ON "ssv_civilite_base" ("nom");
CREATE TABLE "ssv_qualite_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "phase" SHORT DEFAULT 0);
CREATE UNIQUE INDEX "ssv_qualite_base.num" ON "ssv_qualite_base" ("num");
CREATE INDEX "ssv_qualite_base.nom" ON "ssv_qualite_base" ("nom");
CREATE TABLE "ssv_gestion_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "code_regime" SHORT DEFAULT 0, "code_gestion" TEXT(2) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_gestion_base.num" ON "ssv_gestion_base" ("num");
CREATE INDEX "ssv_gestion_base.code_regime" ON "ssv_gestion_base" ("code_regime");
CREATE INDEX "ssv_gestion_base.code_regime-code_gestion" ON "ssv_gestion_base" ("code_regime", "code_gestion");
CREATE TABLE "ssv_identification_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_identification_base.num" ON "ssv_identification_base" ("num");
CREATE INDEX "ssv_identification_base.nom" ON "ssv_identification_base" ("nom");
CREATE TABLE "ssv_indic" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_indic" SHORT DEFAULT 0, "libelle" TEXT(255) COLLATE NOCASE DEFAULT '', "amc" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_indic.num" ON "ssv_indic" ("num");
CREATE TABLE "ssv_ald_base" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "phase" SHORT DEFAULT 0);
CREATE UNIQUE INDEX "ssv_ald_base.num" ON "ssv_ald_base" ("num");
CREATE INDEX "ssv_ald_base.nom" ON "ssv_ald_base" ("nom");
CREATE TABLE "ssv_jour_ferie" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "date_f" TEXT(5) COLLATE NOCASE DEFAULT '', "fixe" BIT DEFAULT 0);
CREATE UNIQUE INDEX "ssv_jour_ferie.num" ON "ssv_jour_ferie" ("num");
CREATE TABLE "ssv_taux_hors_parcours" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "acte" TEXT(255) COLLATE NOCASE DEFAULT '', "mail" TEXT(255) COLLATE NOCASE DEFAULT '', "taux" DOUBLE DEFAULT 0);
CREATE UNIQUE INDEX "ssv_taux_hors_parcours.num" ON "ssv_taux_hors_parcours" ("num");
CREATE TABLE "ssv_code_sts" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "code" TEXT(255) COLLATE NOCASE DEFAULT '', "libelle" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_code_sts.num" ON "ssv_code_sts" ("num");
CREATE TABLE "ssv_type_service" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_type_service.num" ON "ssv_type_service" ("num");
CREATE INDEX "ssv_type_service.nom" ON "ssv_type_service" ("nom");
CREATE TABLE "ssv_emetteur_confiance" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "num_medecin" LONG DEFAULT 0, "mail" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_emetteur_confiance.num" ON "ssv_emetteur_confiance" ("num");
CREATE TABLE "ssv_conventions" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_conventions.num" ON "ssv_conventions" ("num");
CREATE TABLE "ssv_regroupements" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_regroupements.num" ON "ssv_regroupements" ("num");
CREATE TABLE "ssv_specialite_acces_direct" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_specialite_acces_direct.num" ON "ssv_specialite_acces_direct" ("num");
CREATE TABLE "ssv_specialite_hors_acces_direct" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_specialite_hors_acces_direct.num" ON "ssv_specialite_hors_acces_direct" ("num");
CREATE TABLE "ssv_specialite_exclu_parcours" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_specialite_exclu_parcours.num" ON "ssv_specialite_exclu_parcours" ("num");
CREATE TABLE "ssv_soins_exclu_parcours" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_soins_exclu_parcours.num" ON "ssv_soins_exclu_parcours" ("num");
CREATE TABLE "ssv_patient_exclu_parcours" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_patient_exclu_parcours.num" ON "ssv_patient_exclu_parcours" ("num");
CREATE TABLE "ssv_majoration_contexte_parcours" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_majoration_contexte_parcours.num" ON "ssv_majoration_contexte_parcours" ("num");
CREATE TABLE "ssv_majoration_patient" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_majoration_patient.num" ON "ssv_majoration_patient" ("num");
CREATE TABLE "ssv_duree_options_parcours" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_duree_options_parcours.num" ON "ssv_duree_options_parcours" ("num");
CREATE TABLE "ssv_acte_ref_hors_parcours" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_acte_ref_hors_parcours.num" ON "ssv_acte_ref_hors_parcours" ("num");
CREATE TABLE "ssv_prestation_urgence" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_prestation_urgence.num" ON "ssv_prestation_urgence" ("num");
CREATE TABLE "ssv_prestation_permanence" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "ssv_prestation_permanence.num" ON "ssv_prestation_permanence" ("num");
CREATE TABLE "pat_b_profession" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "pat_b_profession.num" ON "pat_b_profession" ("num");
CREATE INDEX "pat_b_profession.nom" ON "pat_b_profession" ("nom");
CREATE TABLE "pat_b_societe" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "pat_b_societe.num" ON "pat_b_societe" ("num");
CREATE INDEX "pat_b_societe.nom" ON "pat_b_societe" ("nom");
CREATE TABLE "pat_b_caisse" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "pat_b_caisse.num" ON "pat_b_caisse" ("num");
CREATE INDEX "pat_b_caisse.nom" ON "pat_b_caisse" ("nom");
CREATE TABLE "pat_b_amg" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "pat_b_amg.num" ON "pat_b_amg" ("num");
CREATE INDEX "pat_b_amg.nom" ON "pat_b_amg" ("nom");
CREATE TABLE "rec_b_banque" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "rec_b_banque.num" ON "rec_b_banque" ("num");
CREATE INDEX "rec_b_banque.nom" ON "rec_b_banque" ("nom");
CREATE TABLE "med_b_titre" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "med_b_titre.num" ON "med_b_titre" ("num");
CREATE INDEX "med_b_titre.nom" ON "med_b_titre" ("nom");
CREATE TABLE "med_b_discipline" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "med_b_discipline.num" ON "med_b_discipline" ("num");
CREATE INDEX "med_b_discipline.nom" ON "med_b_discipline" ("nom");
CREATE TABLE "med_b_dent" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "med_b_dent.num" ON "med_b_dent" ("num");
CREATE INDEX "med_b_dent.nom" ON "med_b_dent" ("nom");
CREATE TABLE "med_b_appareil" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "med_b_appareil.num" ON "med_b_appareil" ("num");
CREATE INDEX "med_b_appareil.nom" ON "med_b_appareil" ("nom");
CREATE TABLE "bio_b_labo" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "bio_b_labo.num" ON "bio_b_labo" ("num");
CREATE INDEX "bio_b_labo.nom" ON "bio_b_labo" ("nom");
CREATE TABLE "bio_b_prescripteur" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "bio_b_prescripteur.num" ON "bio_b_prescripteur" ("num");
CREATE INDEX "bio_b_prescripteur.nom" ON "bio_b_prescripteur" ("nom");
CREATE TABLE "bio_b_via" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "bio_b_via.num" ON "bio_b_via" ("num");
CREATE INDEX "bio_b_via.nom" ON "bio_b_via" ("nom");
CREATE TABLE "image_b_radio" ("num" INTEGER PRIMARY KEY AUTOINCREMENT, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "image_b_radio.num" ON "image_b_radio" ("num");
CREATE INDEX "image_b_radio.nom" ON "image_b_radio" ("nom");

CREATE TABLE __dao_meta (tbl TEXT COLLATE NOCASE, objet TEXT COLLATE NOCASE, prop TEXT COLLATE NOCASE, type INTEGER, valeur, PRIMARY KEY (tbl, objet, prop));
INSERT INTO __dao_meta VALUES
  ('medecin_base', 'i:num', 'Primary', 1, -1),
  ('var_base', 'i:num', 'Primary', 1, -1),
  ('var_maq_base', 'i:num', 'Primary', 1, -1),
  ('bio_base', 'i:num', 'Primary', 1, -1),
  ('para_base', 'i:num', 'Primary', 1, -1),
  ('image_base', 'i:num', 'Primary', 1, -1),
  ('med_bis_base', 'i:num', 'Primary', 1, -1),
  ('bio_clasthe01', 'i:num', 'Primary', 1, -1),
  ('para_clasthe01', 'i:num', 'Primary', 1, -1),
  ('image_clasthe01', 'i:num', 'Primary', 1, -1),
  ('ant_variable', 'i:num', 'Primary', 1, -1),
  ('rmo_base', 'i:num', 'Primary', 1, -1),
  ('prescripteur_base', 'i:num', 'Primary', 1, -1),
  ('cour_base', 'i:num', 'Primary', 1, -1),
  ('cour_rubrique', 'i:num', 'Primary', 1, -1),
  ('cour_relation', 'i:num', 'Primary', 1, -1),
  ('cour_marque', 'i:num', 'Primary', 1, -1),
  ('maquette_base', 'i:num', 'Primary', 1, -1),
  ('repertoire_base', 'i:num', 'Primary', 1, -1),
  ('glossaire_titre', 'i:num', 'Primary', 1, -1),
  ('aide_base', 'i:num', 'Primary', 1, -1),
  ('recherche_critere', 'i:num', 'Primary', 1, -1),
  ('ssv_prestation_base', 'i:num', 'Primary', 1, -1),
  ('ssv_prestation_base', '', 'reparation', 3, 0),
  ('ssv_specialite_base', 'i:num', 'Primary', 1, -1),
  ('ssv_specialite_base', '', 'reparation', 3, 0),
  ('ssv_specialite_prestation', 'i:num', 'Primary', 1, -1),
  ('ssv_specialite_prestation', '', 'reparation', 3, 0),
  ('ssv_remboursement_base', 'i:num', 'Primary', 1, -1),
  ('ssv_remboursement_base', '', 'reparation', 3, 0),
  ('ssv_remboursement_base_aux', 'i:num', 'Primary', 1, -1),
  ('ssv_remboursement_base_aux', '', 'reparation', 3, 0),
  ('ssv_regime_base', 'i:num', 'Primary', 1, -1),
  ('ssv_regime_base', '', 'reparation', 3, 0),
  ('ssv_regime_caisse_centre', 'i:num', 'Primary', 1, -1),
  ('ssv_regime_caisse_centre', '', 'reparation', 3, 0),
  ('ssv_centre_service_AMC', 'i:num', 'Primary', 1, -1),
  ('ssv_centre_service_AMC', '', 'reparation', 3, 0),
  ('ssv_zone_tarif_base', 'i:num', 'Primary', 1, -1),
  ('ssv_zone_tarif_base', '', 'reparation', 3, 0),
  ('ssv_zone_ik_base', 'i:num', 'Primary', 1, -1),
  ('ssv_zone_ik_base', '', 'reparation', 3, 0),
  ('ssv_entente_base', 'i:num', 'Primary', 1, -1),
  ('ssv_entente_base', '', 'reparation', 3, 0),
  ('ssv_convention_base', 'i:num', 'Primary', 1, -1),
  ('ssv_convention_base', '', 'reparation', 3, 0),
  ('ssv_agrement_base', 'i:num', 'Primary', 1, -1),
  ('ssv_agrement_base', '', 'reparation', 3, 0),
  ('ssv_civilite_base', 'i:num', 'Primary', 1, -1),
  ('ssv_civilite_base', '', 'reparation', 3, 0),
  ('ssv_qualite_base', 'i:num', 'Primary', 1, -1),
  ('ssv_qualite_base', '', 'reparation', 3, 0),
  ('ssv_gestion_base', 'i:num', 'Primary', 1, -1),
  ('ssv_gestion_base', '', 'reparation', 3, 0),
  ('ssv_identification_base', 'i:num', 'Primary', 1, -1),
  ('ssv_identification_base', '', 'reparation', 3, 0),
  ('ssv_indic', 'i:num', 'Primary', 1, -1),
  ('ssv_indic', '', 'reparation', 3, 0),
  ('ssv_ald_base', 'i:num', 'Primary', 1, -1),
  ('ssv_ald_base', '', 'reparation', 3, 0),
  ('ssv_jour_ferie', 'i:num', 'Primary', 1, -1),
  ('ssv_jour_ferie', '', 'reparation', 3, 0),
  ('ssv_taux_hors_parcours', 'i:num', 'Primary', 1, -1),
  ('ssv_taux_hors_parcours', '', 'reparation', 3, 0),
  ('ssv_code_sts', 'i:num', 'Primary', 1, -1),
  ('ssv_code_sts', '', 'reparation', 3, 0),
  ('ssv_type_service', 'i:num', 'Primary', 1, -1),
  ('ssv_type_service', '', 'reparation', 3, 0),
  ('ssv_emetteur_confiance', 'i:num', 'Primary', 1, -1),
  ('ssv_conventions', 'i:num', 'Primary', 1, -1),
  ('ssv_conventions', '', 'reparation', 3, 0),
  ('ssv_regroupements', 'i:num', 'Primary', 1, -1),
  ('ssv_regroupements', '', 'reparation', 3, 0),
  ('ssv_specialite_acces_direct', 'i:num', 'Primary', 1, -1),
  ('ssv_specialite_acces_direct', '', 'reparation', 3, 0),
  ('ssv_specialite_hors_acces_direct', 'i:num', 'Primary', 1, -1),
  ('ssv_specialite_hors_acces_direct', '', 'reparation', 3, 0),
  ('ssv_specialite_exclu_parcours', 'i:num', 'Primary', 1, -1),
  ('ssv_specialite_exclu_parcours', '', 'reparation', 3, 0),
  ('ssv_soins_exclu_parcours', 'i:num', 'Primary', 1, -1),
  ('ssv_soins_exclu_parcours', '', 'reparation', 3, 0),
  ('ssv_patient_exclu_parcours', 'i:num', 'Primary', 1, -1),
  ('ssv_patient_exclu_parcours', '', 'reparation', 3, 0),
  ('ssv_majoration_contexte_parcours', 'i:num', 'Primary', 1, -1),
  ('ssv_majoration_contexte_parcours', '', 'reparation', 3, 0),
  ('ssv_majoration_patient', 'i:num', 'Primary', 1, -1),
  ('ssv_majoration_patient', '', 'reparation', 3, 0),
  ('ssv_duree_options_parcours', 'i:num', 'Primary', 1, -1),
  ('ssv_duree_options_parcours', '', 'reparation', 3, 0),
  ('ssv_acte_ref_hors_parcours', 'i:num', 'Primary', 1, -1),
  ('ssv_acte_ref_hors_parcours', '', 'reparation', 3, 0),
  ('ssv_prestation_urgence', 'i:num', 'Primary', 1, -1),
  ('ssv_prestation_urgence', '', 'reparation', 3, 0),
  ('ssv_prestation_permanence', 'i:num', 'Primary', 1, -1),
  ('ssv_prestation_permanence', '', 'reparation', 3, 0),
  ('pat_b_profession', 'i:num', 'Primary', 1, -1),
  ('pat_b_societe', 'i:num', 'Primary', 1, -1),
  ('pat_b_caisse', 'i:num', 'Primary', 1, -1),
  ('pat_b_amg', 'i:num', 'Primary', 1, -1),
  ('rec_b_banque', 'i:num', 'Primary', 1, -1),
  ('med_b_titre', 'i:num', 'Primary', 1, -1),
  ('med_b_discipline', 'i:num', 'Primary', 1, -1),
  ('med_b_dent', 'i:num', 'Primary', 1, -1),
  ('med_b_appareil', 'i:num', 'Primary', 1, -1),
  ('bio_b_labo', 'i:num', 'Primary', 1, -1),
  ('bio_b_prescripteur', 'i:num', 'Primary', 1, -1),
  ('bio_b_via', 'i:num', 'Primary', 1, -1),
  ('image_b_radio', 'i:num', 'Primary', 1, -1);

-- The doctor of the demonstration, num 100 (titulaire), without any licence key: the program runs in
-- its demonstration mode (maj_numero_teltarex: no code_key, num_radiation -1). His access code is "Démo".
-- Row 0 is the control row SelEnrTb falls back on; it is cancelled so that no list shows it.
INSERT INTO medecin_base (num, nom, annule) VALUES (0, '', -1);
INSERT INTO medecin_base (num, nom, prenom, initiale, situation, adr, annule, num_compte, num_radiation, code, code_2035,
  num_specialite, secteur, zone_tarif, zone_ik, exercice, autorisationins, autorisationserviceins)
  VALUES (100, 'DEMONSTRATION', 'Docteur', 'DD', '', '1 rue de la Santé' || char(13, 10) || '75000 PARIS', 0, 'Démo', '-1', 'Démo', 'Démo',
  1, 1, 0, 0, '0', -1, -1);
-- The other doctors the demonstration selects (maj_numero_teltarex: the edition of the demonstration is the
-- hundred of the doctor's num: 100 edition 4, 200 3, 300 1, 400 2, 500 0, 600 -1; "Simuler la présence d'un lecteur
-- de carte Sesam Vitale" selects 300), the same doctor under his other editions, with the same access code and
-- his own billing number (his card in sesam32's praticien).
INSERT INTO medecin_base (num, nom, prenom, initiale, situation, adr, annule, num_compte, num_radiation, code, code_2035,
  num_specialite, secteur, zone_tarif, zone_ik, exercice, autorisationins, autorisationserviceins, numidfacture)
  SELECT n, nom, 'Docteur ' || n, initiale, situation, adr, annule, num_compte, num_radiation, code, code_2035, num_specialite, secteur,
  zone_tarif, zone_ik, exercice, autorisationins, autorisationserviceins, '9910000' || (n / 100) || '0' FROM medecin_base, (SELECT 200 AS n UNION SELECT 300 UNION SELECT 400
  UNION SELECT 500 UNION SELECT 600) WHERE num = 100;
-- Each doctor's caisse gestionnaire (Personnalisation, caisse_ps), which a CCAM invoice asks (ControleCaissePS): the
-- practice's fund, the CPAM de Paris (751), the caisseexecutant of their cards in sesam32's praticien.
UPDATE medecin_base SET caisse_ps = '751' WHERE num > 0;

-- SESAM-Vitale reference rows the start and the patient file read.
-- (their night and Sunday supplements in cents, before and after date_ssv)
INSERT INTO ssv_specialite_base (num, nom, cps_valide, num_specialite, date_ssv) VALUES
  (1, 'Médecine générale', -1, 1, '1900-01-01 00:00:00'), (22, 'Médecin généraliste (SESAM)', -1, 22, '1900-01-01 00:00:00'),
  (24, 'Infirmier', -1, 24, '1900-01-01 00:00:00'), (26, 'Masseur kinésithérapeute', -1, 26, '1900-01-01 00:00:00');
-- The regimes offered (phase True: the rights screen and the message to an organism list them), and their
-- organisms (fund and centre; row 0 gives the label of a fund not listed). Row 0 of each: the set-up screen's "new" entry.
INSERT INTO ssv_regime_base (num, nom, phase) VALUES (0, '', 0), (1, 'Régime général', -1), (2, 'Régime agricole', -1), (3, 'Indépendants', -1), (8, 'Mines', -1), (91, 'Mutuelle générale de l''Education nationale', -1);
INSERT INTO ssv_regime_caisse_centre (num, num_regime, num_caisse, num_centre, num_organisme, num_informatique, libelle) VALUES
  (0, 0, 0, 0, '', '', ''), (1, 1, 751, 0, '751', '1', 'CPAM de Paris'), (2, 1, 921, 0, '921', '1', 'CPAM des Hauts-de-Seine'),
  (3, 2, 751, 0, '751', '2', 'MSA d''Ile-de-France');
INSERT INTO ssv_qualite_base (num, nom, phase) VALUES (0, 'Assuré', 1), (1, 'Ascendant, descendant, collatéraux', 1), (2, 'Conjoint', 1), (6, 'Enfant', 1);
-- The rights screen (frmiris) lists them: treatment indicators of the complementary (the codes the
-- library sets: 00, 01, 02, 62) and the STS code it sets (U).
INSERT INTO ssv_indic (num, num_indic, libelle, amc) VALUES (1, 0, 'Aucun', '-1'), (2, 1, 'Gestion unique', '-1'), (3, 2, 'Gestion séparée', '-1'), (4, 62, 'CMU', '-1'), (5, 1, 'Gestion unique', '0'), (6, 2, 'Gestion séparée', '0');
INSERT INTO ssv_code_sts (num, code, libelle) VALUES (1, 'U', 'CMU');
-- Its management codes (by regime; regime -1, code 00: the row shown when the card's code is unknown).
INSERT INTO ssv_gestion_base (num, nom, code_regime, code_gestion) VALUES (1, 'Non renseigné', -1, '00'), (2, 'Régime général', 1, '70');
INSERT INTO ssv_civilite_base (num, nom) VALUES (1, 'Monsieur'), (2, 'Madame');
INSERT INTO ssv_zone_tarif_base (num, nom, code_convention, code_zone) VALUES (1, 'Métropole', 1, 0), (2, 'Métropole', 2, 0);
INSERT INTO ssv_convention_base (num, nom) VALUES (0, 'Non conventionné'), (1, 'Conventionné'), (2, 'Conventionné avec dépassement');
INSERT INTO ssv_zone_ik_base (num, nom) VALUES (0, 'Plaine'), (1, 'Montagne');
-- Row 0 of the tables the CPS card's screen reads (TexteCps) and the patient's (TextePatient, its ALD codes): the row shown for a code the table lacks.
INSERT INTO ssv_identification_base (num) VALUES (0); INSERT INTO ssv_civilite_base (num) VALUES (0); INSERT INTO ssv_specialite_base (num) VALUES (0); INSERT INTO ssv_agrement_base (num) VALUES (0);
INSERT INTO ssv_ald_base (num) VALUES (0);
INSERT INTO ssv_jour_ferie (num, date_f, fixe) VALUES (1, '01/01', -1), (2, '01/05', -1), (3, '08/05', -1), (4, '14/07', -1), (5, '15/08', -1), (6, '01/11', -1), (7, '11/11', -1), (8, '25/12', -1);
INSERT INTO ssv_prestation_base (num, nom, libelle, num_prestation, num_specialite, coeff, montant_ss_ap, datefin_ssv) VALUES
  (2, 'G', 'Consultation de médecine générale', 1, 1, 1, 3000, '1900-01-01 00:00:00'), (3, 'V', 'Visite', 2, 1, 1, 3000, '1900-01-01 00:00:00'),
  (4, 'CS', 'Consultation spécialiste', 3, 1, 1, 3000, '1900-01-01 00:00:00'), (5, 'B', 'Biologie', 4, 1, 1, 27, '1900-01-01 00:00:00');

-- Short lists of the patient file.
INSERT INTO pat_b_profession (num, nom) VALUES (1, 'Employé'), (2, 'Enseignant'), (3, 'Retraité'), (4, 'Sans profession');
INSERT INTO pat_b_caisse (num, nom) VALUES (1, 'CPAM de Paris');
INSERT INTO rec_b_banque (num, nom) VALUES (1, 'Banque postale');
INSERT INTO med_b_titre (num, nom) VALUES (1, 'Docteur'), (2, 'Professeur');
INSERT INTO glossaire_titre (num, nom, texte) VALUES (1, 'Général', 'Général');
-- The doctors screen lists four conventions (ini_combo_convention): each has its tariff zones.
INSERT INTO ssv_zone_tarif_base (num, nom, code_convention, code_zone) VALUES (3, 'Métropole', 0, 0), (4, 'Métropole', 3, 0);
-- Prescribers: 0 and 1 are reserved (the series screen and the prescriber's card take num 1 and below for a new one).
INSERT INTO prescripteur_base (num) VALUES (0), (1);
-- Letters: control rows 0 and 1 of the rubriques and correspondents (the lists show num above 1; their
-- screens create a record for num 1), and rubrique 2, "Autres", the letters screen's default that lists
-- every correspondent and that the set-up screen keeps (frmdefcour, frmcourrier).
INSERT INTO "cour_rubrique" ("num", "annule") VALUES (0, -1), (1, -1);
INSERT INTO "cour_rubrique" ("num", "nom") VALUES (2, 'Autres');
INSERT INTO "repertoire_base" ("num", "annule") VALUES (0, -1), (1, -1);
-- The qualifiers of the expense (nums 200 to 210: the care sheet's and the nomenclature's cqualificatif list them; nom is
-- the code the sheet's act carries as qualifdep).
INSERT INTO ssv_prestation_base (num, nom, libelle) VALUES (201, 'D', 'Entente directe'), (202, 'E', 'Exigence particulière'),
  (203, 'F', 'Déplacement non prescrit'), (204, 'G', 'Acte gratuit'), (205, 'N', 'Acte non remboursable'),
  (206, 'L', 'Prestation soumise à un accord de prise en charge SMG');
