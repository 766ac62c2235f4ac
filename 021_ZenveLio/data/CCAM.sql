-- The ZenveLio library's CCAM base (tcsoin.ini [general] baseccam): the practitioner's acts that the act
-- lists read (interface_entree_CCAM.getListeRechercheCCAM), none yet.
CREATE TABLE "CCAM_praticien" ("id" INTEGER PRIMARY KEY AUTOINCREMENT, "idps" LONG, "code_acte" TEXT(13) COLLATE NOCASE, "activite" SHORT, "phase" SHORT, "montant" DOUBLE, "libelle" TEXT(255) COLLATE NOCASE, "libelle_long" MEMO COLLATE NOCASE, "acteperso" BIT DEFAULT 0, "frequence" LONG DEFAULT 0);
-- The practitioner's saved entries (interface_entree_CCAM: a care sheet's line of acts kept under a label) and
-- their acts, one row an act in idligne order; the start reads them all after an NGAP act's change or a CCAM
-- update (CCAMmod.getListeSaisies), none yet.
CREATE TABLE "CCAM_Saisie" ("id" INTEGER PRIMARY KEY AUTOINCREMENT, "idps" LONG, "libelle" TEXT(255) COLLATE NOCASE);
CREATE TABLE "CCAM_SaisieLigne" ("id" INTEGER PRIMARY KEY AUTOINCREMENT, "idsaisie" LONG, "idligne" SHORT,
  "acte" TEXT(13) COLLATE NOCASE, "montantpaye" DOUBLE, "modAMO" TEXT(4) COLLATE NOCASE, "activite" TEXT(1) COLLATE NOCASE,
  "phasetraitement" TEXT(1) COLLATE NOCASE, "association" TEXT(1) COLLATE NOCASE, "remboursementexceptionnel" TEXT(1) COLLATE NOCASE,
  "supplementcharge" TEXT(1) COLLATE NOCASE, "regroupement" TEXT(3) COLLATE NOCASE, "prixunitaire" DOUBLE,
  "montantpersonnelpresta" DOUBLE, "donneeforcee" TEXT(6) COLLATE NOCASE, "baseremb" DOUBLE, "baserembhorsforfait" DOUBLE,
  "cp" TEXT(10) COLLATE NOCASE, "qd" TEXT(1) COLLATE NOCASE, "detaildent" TEXT(50) COLLATE NOCASE, "rmo" TEXT(1) COLLATE NOCASE,
  "qte" DOUBLE, "coefficient" DOUBLE, "diviseur" DOUBLE, "rembamo" DOUBLE, "forcageacteNGAP" TEXT(50) COLLATE NOCASE);
CREATE INDEX "CCAM_SaisieLigne.idsaisie" ON "CCAM_SaisieLigne" ("idsaisie", "idligne");
-- The index of the CCAM referential (the reindexation fills it from the referential: its tree, its acts with
-- their labels and notes, its keywords, and the referential's versions in CCAM_Parametres) and each
-- practitioner's CCAM settings (default activity and phase, search frame, minimum letters of a search). A
-- sample: the acts of tables\CcamHorsCabinet.tab (the acts and their tariffs the act search offers to create).
CREATE TABLE "CCAM_Arborescence" ("id" INTEGER PRIMARY KEY AUTOINCREMENT, "libelle" TEXT(255) COLLATE NOCASE,
  "libelle_recherche" TEXT(255) COLLATE NOCASE, "notes" MEMO COLLATE NOCASE, "niveau" SHORT, "parent" LONG);
CREATE TABLE "CCAM_Acte" ("acte" TEXT(13) COLLATE NOCASE, "libelle_court" TEXT(255) COLLATE NOCASE, "libelle" MEMO COLLATE NOCASE,
  "notes" MEMO COLLATE NOCASE, "parent" LONG);
CREATE INDEX "CCAM_Acte.acte" ON "CCAM_Acte" ("acte");
CREATE TABLE "CCAM_MotsCles" ("mc" TEXT(50) COLLATE NOCASE);
CREATE TABLE "CCAM_Parametres" ("parametre" TEXT(50) COLLATE NOCASE, "valeur" TEXT(255) COLLATE NOCASE);
CREATE TABLE "CCAM_InfosPraticien" ("IdPS" LONG, "NomPrenom" TEXT(100) COLLATE NOCASE, "specialite" TEXT(2) COLLATE NOCASE,
  "codeconvention" TEXT(1) COLLATE NOCASE, "identps" TEXT(8) COLLATE NOCASE, "cleidentps" TEXT(1) COLLATE NOCASE,
  "CaisseExecutant" TEXT(3) COLLATE NOCASE, "OptionParDefaut" SHORT, "CadreRecherche" SHORT, "NombreMinimumLettres" SHORT,
  "DefautActivite" TEXT(1) COLLATE NOCASE, "DefautPhase" TEXT(1) COLLATE NOCASE);
INSERT INTO CCAM_Arborescence (id, libelle, libelle_recherche, notes, niveau, parent) VALUES
  (1, 'Système circulatoire', 'SYSTEMECIRCULATOIRE', '', 1, 0), (2, 'Appareil génital féminin', 'APPAREILGENITALFEMININ', '', 1, 0);
INSERT INTO CCAM_Acte (acte, libelle_court, libelle, notes, parent) VALUES
  ('DEQP003', 'ECG sur au moins 12 dérivations', 'Électrocardiographie sur au moins 12 dérivations', '', 1),
  ('JKHD001', 'Prélèvement cervicovaginal', 'Prélèvement cervicovaginal', '', 2);
INSERT INTO CCAM_MotsCles (mc) VALUES ('ELECTROCARDIOGRAPHIE'), ('PRELEVEMENT');
INSERT INTO CCAM_Parametres (parametre, valeur) VALUES ('VersionReferentiel', ''), ('VersionCCAM', ''), ('DateModification', '');
-- The demonstration doctor (praticien 1 of sesam32): activity 1, phase 0, search by code from 3 letters.
INSERT INTO CCAM_InfosPraticien (IdPS, NomPrenom, specialite, codeconvention, identps, cleidentps, CaisseExecutant, OptionParDefaut,
  CadreRecherche, NombreMinimumLettres, DefautActivite, DefautPhase) VALUES (1, 'DEMONSTRATION Docteur', '01', '1', '', '', '751', 0, 0, 3, '1', '0');
