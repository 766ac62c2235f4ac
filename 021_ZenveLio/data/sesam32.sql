-- sesam32.mdb: the ZenveLio library's base (bdd: billing, drafts and sending share it), the tables,
-- fields and indexes the start, the manual loading of the practitioner and the jobs read.
-- Made by 001_Teltarex/data/make-data.sh in the DAO stand-in's SQLite layout (into altybase\,
-- where tcsoin.ini's basefactu/basebrouillon/baseenvoi point).

CREATE TABLE "parametres" ("nom" TEXT(50) COLLATE NOCASE, "valeur" TEXT(255) COLLATE NOCASE);
CREATE UNIQUE INDEX "parametres.nom" ON "parametres" ("nom");

-- The practitioners known to the library (a CPS read adds its situation). The first row is the
-- demonstration doctor of 001 (medecin_base num 100), loaded by name at the demo login, as his card
-- (stubs/CpsPkcs11/carte-cps-demo.p12) reads: its billing identification is what Infos SSV shows.
CREATE TABLE "praticien" ("IdPS" INTEGER PRIMARY KEY AUTOINCREMENT, "nomps" TEXT(50) COLLATE NOCASE, "prenomps" TEXT(50) COLLATE NOCASE,
  "password" TEXT(50) COLLATE NOCASE, "codecivilite" TEXT(2) COLLATE NOCASE, "typcarteps" TEXT(2) COLLATE NOCASE,
  "typidentnat" TEXT(1) COLLATE NOCASE, "noidentnat" TEXT(11) COLLATE NOCASE, "cleidentnat" TEXT(1) COLLATE NOCASE,
  "modeexercice" TEXT(2) COLLATE NOCASE, "statutexercice" TEXT(2) COLLATE NOCASE, "secteuractivite" TEXT(2) COLLATE NOCASE,
  "numerosituation" BYTE, "typidentstruc" TEXT(1) COLLATE NOCASE, "noidentstruc" TEXT(14) COLLATE NOCASE,
  "cleidentstruc" TEXT(1) COLLATE NOCASE, "raisonsocstruc" TEXT(40) COLLATE NOCASE, "typidentfacps" BYTE,
  "noidentfac" TEXT(8) COLLATE NOCASE, "cleidentfac" TEXT(1) COLLATE NOCASE, "noidentremplace" TEXT(8) COLLATE NOCASE,
  "cleidentremplace" TEXT(1) COLLATE NOCASE, "codconventionnel" TEXT(1) COLLATE NOCASE, "specialite" TEXT(2) COLLATE NOCASE,
  "zonetarifaire" TEXT(2) COLLATE NOCASE, "zoneik" TEXT(2) COLLATE NOCASE, "agrement1" TEXT(1) COLLATE NOCASE,
  "agrement2" TEXT(1) COLLATE NOCASE, "agrement3" TEXT(1) COLLATE NOCASE, "habfse" TEXT(1) COLLATE NOCASE, "hablot" TEXT(1) COLLATE NOCASE,
  "caisseexecutant" LONG, "depcmu" BIT DEFAULT 0, "referent" BIT DEFAULT 0, "optioncoordination" TEXT(1) COLLATE NOCASE,
  "datepreminstall" DATETIME, "dateinstallsm" DATETIME,
  "chelien" TEXT(255) COLLATE NOCASE, "cherecettes" TEXT(255) COLLATE NOCASE, "chenoemie" TEXT(255) COLLATE NOCASE,
  "cpterecettese" TEXT(20) COLLATE NOCASE, "cptetiersamo" TEXT(20) COLLATE NOCASE, "cptetiersmut" TEXT(20) COLLATE NOCASE,
  "prefixe" TEXT(10) COLLATE NOCASE, "agoptccam" SHORT,
  "gestionCCAM" BIT, "gestionNGAP" BIT, "gestionExecutant" BIT, "utilisationSTS" BIT, "STSassistanceAuto" BIT,
  "STSaffichageinformation" BIT, "traiterretours" BIT DEFAULT 0);
CREATE INDEX "praticien.nomps" ON "praticien" ("nomps");
INSERT INTO praticien (IdPS, nomps, prenomps, password, codecivilite, typcarteps, typidentnat, noidentnat, cleidentnat, numerosituation,
  modeexercice, statutexercice, secteuractivite, typidentstruc, noidentstruc, raisonsocstruc, typidentfacps, noidentfac, cleidentfac,
  codconventionnel, specialite, zonetarifaire, zoneik, agrement1, agrement2, agrement3, habfse, hablot, caisseexecutant, optioncoordination)
  VALUES (1, 'DEMONSTRATION', 'Docteur', '', '', '0', '8', '99700000001', '1', 1, '0', '1', '31', '4', '991000013', 'CABINET DE DEMONSTRATION',
  0, '99100001', '3', '1', '01', '00', '00', '0', '0', '0', '1', '1', 751, 'N');
-- The cards of basecom's other demonstration doctors (200 to 600), each chosen by his billing number
-- (chargeCPSManuelle) and matched back to him by his name.
INSERT INTO praticien (nomps, prenomps, password, codecivilite, typcarteps, typidentnat, noidentnat, numerosituation,
  modeexercice, statutexercice, secteuractivite, typidentfacps, noidentfac, cleidentfac, codconventionnel, specialite, zonetarifaire,
  zoneik, agrement1, agrement2, agrement3, habfse, hablot, caisseexecutant, optioncoordination)
  SELECT nomps, 'Docteur ' || n, password, codecivilite, typcarteps, typidentnat, noidentnat, numerosituation, modeexercice,
  statutexercice, secteuractivite, typidentfacps, '9910000' || (n / 100), '0', codconventionnel, specialite, zonetarifaire, zoneik,
  agrement1, agrement2, agrement3, habfse, hablot, caisseexecutant, optioncoordination
  FROM praticien, (SELECT 200 AS n UNION SELECT 300 UNION SELECT 400 UNION SELECT 500 UNION SELECT 600) WHERE IdPS = 1;

-- The heavy devices (nuclear medicine, radiotherapy) that an act line names by ident (mAppareils).
CREATE TABLE "appareils" ("ident" INTEGER PRIMARY KEY AUTOINCREMENT, "libelle" TEXT(50) COLLATE NOCASE,
  "discipline" TEXT(255) COLLATE NOCASE, "modetraitement" TEXT(255) COLLATE NOCASE, "identification" TEXT(50) COLLATE NOCASE,
  "Dateinstallation" DATETIME, "Puissance" TEXT(255) COLLATE NOCASE, "zoneimplantation" TEXT(255) COLLATE NOCASE, "numeroordre" LONG);

-- Who replaces whom (identremplacant replaces identremplace, each with its situation).
CREATE TABLE "remplacant" ("ident" INTEGER PRIMARY KEY AUTOINCREMENT, "idps" LONG, "identremplacant" TEXT(9) COLLATE NOCASE,
  "situationremplacant" SHORT, "identremplace" TEXT(9) COLLATE NOCASE, "situationremplace" SHORT, "datesremplacement" TEXT(24) COLLATE NOCASE);

-- The supplementary insurers' agreements (each start registers the CMU/ACS contracts here).
CREATE TABLE "mutuelles4" ("numero" INTEGER PRIMARY KEY AUTOINCREMENT, "numcontrat" TEXT(10) COLLATE NOCASE, "typecontrat" SHORT,
  "typepresta" TEXT(1) COLLATE NOCASE, "presta" TEXT(3) COLLATE NOCASE, "aiguillagests" TEXT(2) COLLATE NOCASE, "specialite" SHORT,
  "stmalpres" SHORT, "malpres" DOUBLE, "stnrpres" SHORT, "nrres" DOUBLE, "criteresecondaire" TEXT(50) COLLATE NOCASE,
  "identsignataire" TEXT(10) COLLATE NOCASE, "libellesignataire" TEXT(50) COLLATE NOCASE, "libelleorganisme" TEXT(50) COLLATE NOCASE);
CREATE INDEX "mutuelles4.numcontrat" ON "mutuelles4" ("numcontrat");

-- The acts offered when entering a care sheet, by specialty (its code without leading zero, or ALL),
-- with the practitioner's own price (table saisie_actesE: prices in euros).
CREATE TABLE "saisie_actesE" ("ident" INTEGER PRIMARY KEY AUTOINCREMENT, "SPECIALITE" TEXT(3) COLLATE NOCASE, "ACTE_SAISI" TEXT(10) COLLATE NOCASE,
  "ACTE" TEXT(10) COLLATE NOCASE, "ACTE_EQUIV" TEXT(10) COLLATE NOCASE, "COEF_AUTORISE" BIT DEFAULT 0, "COMPLEMENT_PREST" TEXT(10) COLLATE NOCASE,
  "QUALIF_DEPENSE" TEXT(1) COLLATE NOCASE, "PRIX_ACTE" DOUBLE, "ANCIEN_PRIX_ACTE" DOUBLE, "ANCIEN_PRIX_DATE_FIN" DATETIME, "PASLISTE" BIT DEFAULT 0);
CREATE INDEX "saisie_actesE.SPECIALITE" ON "saisie_actesE" ("SPECIALITE");
-- The consultation (C) at the practice's price, for every specialty.
INSERT INTO saisie_actesE (SPECIALITE, ACTE_SAISI, ACTE, ACTE_EQUIV, COEF_AUTORISE, COMPLEMENT_PREST, QUALIF_DEPENSE, PRIX_ACTE) VALUES ('ALL', 'C', 'C', 'C', '0', ' ', ' ', 25);

-- The specialties of the practitioners (code as the CPS gives it), and whether the care pathway applies.
CREATE TABLE "specialites" ("code" SHORT, "libelle" TEXT(50) COLLATE NOCASE, "excluparc" BIT DEFAULT 0);
CREATE UNIQUE INDEX "specialites.code" ON "specialites" ("code");
INSERT INTO specialites (code, libelle, excluparc) VALUES (1, 'Médecine générale', 0);

-- The reference prices of the acts (NGAP), by specialty (0: any), tariff zone and convention, over
-- their validity (prixprestE: in euros).
CREATE TABLE "prixprestE" ("ident" INTEGER PRIMARY KEY AUTOINCREMENT, "prestation" TEXT(5) COLLATE NOCASE, "specia" SHORT, "zonetarif" SHORT,
  "convention" SHORT, "debutvalid" DATETIME, "finvalid" DATETIME, "prixconv" DOUBLE, "prixauto" DOUBLE, "Majordjf" DOUBLE, "Majornuit" DOUBLE);
CREATE INDEX "prixprestE.prestation" ON "prixprestE" ("prestation");
-- The acts of the referential (prestations): their nomenclature, function groups and flags. No act
-- is listed here: a code not found in it is billed as the practice entered it.
CREATE TABLE "prestations" ("code" TEXT(10) COLLATE NOCASE, "Type" TEXT(1) COLLATE NOCASE, "typenomenclature" TEXT(10) COLLATE NOCASE,
  "groupefonctgeneral" TEXT(20) COLLATE NOCASE, "groupefonctdetail" TEXT(20) COLLATE NOCASE, "codageaffine" BIT DEFAULT 0, "nonsoumisemtm" BIT DEFAULT 0);
CREATE INDEX "prestations.code" ON "prestations" ("code");
-- The CCAM acts the practice adds outside the referential (ActesCCAM): none at first.
CREATE TABLE "ActesCCAM" ("CodeActeCCAM" TEXT(7) COLLATE NOCASE, "Libelle" TEXT(255) COLLATE NOCASE, "PrixUnitaire" DOUBLE DEFAULT 0,
  "CodeRegroupement" TEXT(3) COLLATE NOCASE);
CREATE INDEX "ActesCCAM.CodeActeCCAM" ON "ActesCCAM" ("CodeActeCCAM");

-- The recipient bodies of the care sheets (orgadest, loaded from the bodies' file): regime, fund and
-- centre, the computer centre, their names. The rights screen lists a regime's funds from it.
CREATE TABLE "orgadest" ("ident" INTEGER PRIMARY KEY AUTOINCREMENT, "regime" SHORT, "caisse" SHORT, "centre" TEXT(4) COLLATE NOCASE,
  "libelle" TEXT(255) COLLATE NOCASE, "destinataire" TEXT(255) COLLATE NOCASE, "centreinfo" TEXT(3) COLLATE NOCASE,
  "libelleregime" TEXT(70) COLLATE NOCASE, "adresse1" TEXT(255) COLLATE NOCASE, "adresse2" TEXT(255) COLLATE NOCASE,
  "ville" TEXT(255) COLLATE NOCASE, "codpost" TEXT(5) COLLATE NOCASE, "cedex" TEXT(255) COLLATE NOCASE,
  "telephone" TEXT(20) COLLATE NOCASE, "fax" TEXT(20) COLLATE NOCASE);
CREATE INDEX "orgadest.regime" ON "orgadest" ("regime", "caisse");
INSERT INTO orgadest (regime, caisse, centre, libelle, destinataire, centreinfo, libelleregime, ville, codpost) VALUES
  (1, 751, '', 'CPAM DE PARIS', '', '001', 'Régime général', 'PARIS', '75000');

-- The care sheets stored by the library (stockage_DES: one row a sheet, its state flags, its lot) and
-- the lots sent (ENVOI_LOT); the Sesam Vitale screen lists them. Empty at the start.
CREATE TABLE "stockage_DES" ("SDES_CODE" INTEGER PRIMARY KEY AUTOINCREMENT, "SDES_DATFSE" DATETIME, "SDES_NOPATIENT" LONG, "SDES_NOMPATIENT" TEXT(50) COLLATE NOCASE,
  "SDES_PRENOMPATIENT" TEXT(50) COLLATE NOCASE, "SDES_NOSECU" TEXT(15) COLLATE NOCASE,
  "SDES_ALDFSE" TEXT(1) COLLATE NOCASE, "SDES_ACCFSE" TEXT(1) COLLATE NOCASE, "SDES_TPAMO" TEXT(1) COLLATE NOCASE,
  "SDES_TPCOMP" TEXT(1) COLLATE NOCASE, "SDES_LIEUEXEC" SHORT, "SDES_CARNETM" TEXT(1) COLLATE NOCASE,
  "SDES_ATNBJOURS" TEXT(10) COLLATE NOCASE, "SDES_ATDATEFIN" TEXT(10) COLLATE NOCASE,
  "SDES_DATPRES" TEXT(10) COLLATE NOCASE, "SDES_IDPRESCRIPTEUR" TEXT(20) COLLATE NOCASE,
  "SDES_IDPRESCRIPTION" TEXT(50) COLLATE NOCASE, "SDES_NOFSEANN" LONG, "SDES_DATEFSEANN" DATETIME,
  "SDES_NOM_PRESCRIPT" TEXT(50) COLLATE NOCASE, "SDES_CODE_PRATICIEN" LONG, "SDES_FSE_SIGNEE" SHORT,
  "SDES_TYPE_FSE" TEXT(1) COLLATE NOCASE, "SDES_IDENT_PS" TEXT(8) COLLATE NOCASE,
  "SDES_CLE_IDENT_PS" TEXT(1) COLLATE NOCASE, "SDES_NO_SITU" SHORT, "SDES_NO_EMETTEUR" TEXT(10) COLLATE NOCASE,
  "SDES_NOM_PRAT" TEXT(50) COLLATE NOCASE, "SDES_RAISON_SOCIALE" TEXT(50) COLLATE NOCASE,
  "SDES_CENTREINFO" TEXT(3) COLLATE NOCASE, "SDES_TYPE_IDENT_STRUCTURE" TEXT(1) COLLATE NOCASE,
  "SDES_IDENT_STRUCTURE" TEXT(14) COLLATE NOCASE, "SDES_CLE_IDENT_STRUCTURE" TEXT(1) COLLATE NOCASE,
  "SDES_TYPE_FACTURE" SHORT, "SDES_EMPLACEMENT_FACTURE" TEXT(3) COLLATE NOCASE, "SDES_NO_FACTURE_ASSOCIEE" LONG,
  "SDES_NO_FSE_ASSOCIEE" LONG, "SDES_NO_DRE_ASSOCIEE" LONG, "SDES_IDREMPLACANT" TEXT(10) COLLATE NOCASE,
  "SDES_TYPE_FLUX" TEXT(1) COLLATE NOCASE, "SDES_ETAT_TLA" SHORT, "SDES_NO_FACT_TLA" LONG,
  "SDES_NO_SERIE_TLA" TEXT(20) COLLATE NOCASE, "SDES_NB_CHARG_TLA" SHORT, "SDES_ACCEPTEE" BIT DEFAULT 0,
  "SDES_ANNULEE" BIT DEFAULT 0, "SDES_ARL" BIT DEFAULT 0, "SDES_ATRAITERMAN" BIT DEFAULT 0, "SDES_TRAITEMAN" BIT DEFAULT 0,
  "SDES_TRANSMISE" BIT DEFAULT 0, "SDES_TRANS_DEMANDEE" BIT DEFAULT 0, "SDES_TRANS_EN_COURS" BIT DEFAULT 0,
  "SDES_ABSENCEORDO" TEXT(1) COLLATE NOCASE, "SDES_ACTES_FACTURE" MEMO COLLATE NOCASE, "SDES_ANCIEN_NO_LOT" LONG,
  "SDES_DATE_ARL" DATETIME, "SDES_DATE_DEMANDE" DATETIME, "SDES_DATE_TRANS" DATETIME, "SDES_LOT" LONG, "SDES_NO_LOT" LONG,
  "SDES_REGROUP_LOT" MEMO COLLATE NOCASE, "SDES_RESERVE_PS" TEXT(255) COLLATE NOCASE,
  "SDES_TRIBORDEREAU" TEXT(255) COLLATE NOCASE);
CREATE UNIQUE INDEX "stockage_DES.SDES_CODE" ON "stockage_DES" ("SDES_CODE");
CREATE TABLE "ENVOI_LOT" ("ENV_CODE" LONG, "ENV_ACCEPTE" BIT DEFAULT 0, "ENV_ARL_EMETTEUR" TEXT(255) COLLATE NOCASE,
  "ENV_ARL_NO_DEST" TEXT(255) COLLATE NOCASE, "ENV_ARL_NO_DEST_2" TEXT(255) COLLATE NOCASE, "ENV_ARL_NO_LOT" LONG,
  "ENV_ARL_NO_LOT_DRE" TEXT(20) COLLATE NOCASE, "ENV_ARL_PROV" BIT DEFAULT 0,
  "ENV_ARL_TYPE_EMET" TEXT(255) COLLATE NOCASE, "ENV_BAL" TEXT(255) COLLATE NOCASE, "ENV_BLOC" MEMO COLLATE NOCASE,
  "ENV_CENTREINFO" TEXT(3) COLLATE NOCASE, "ENV_CODE_ARL" TEXT(255) COLLATE NOCASE,
  "ENV_CODE_ERREUR" TEXT(255) COLLATE NOCASE, "ENV_DATE_ARL" DATETIME, "ENV_DATE_ARL_PROV" DATETIME,
  "ENV_DATE_ENVOI" DATETIME, "ENV_DATE_LOT" DATETIME, "ENV_DATE_RECEPT_ARL" DATETIME, "ENV_DATE_T_MANUEL" DATETIME,
  "ENV_DESTINATAIRE" TEXT(255) COLLATE NOCASE, "ENV_DRE_ADRESSE" TEXT(255) COLLATE NOCASE,
  "ENV_DRE_DOMAINE" TEXT(255) COLLATE NOCASE, "ENV_ETAT" SHORT, "ENV_FICHIER" MEMO COLLATE NOCASE,
  "ENV_FSE_MAJ" BIT DEFAULT 0, "ENV_IDENT_LOT" TEXT(255) COLLATE NOCASE, "ENV_LOT" LONG, "ENV_NBRE_FSE" LONG,
  "ENV_NOM_PRAT" TEXT(50) COLLATE NOCASE, "ENV_NO_EMETTEUR" TEXT(10) COLLATE NOCASE,
  "ENV_PREFIXE_SUJET" TEXT(255) COLLATE NOCASE, "ENV_REGROUP_FIC" MEMO COLLATE NOCASE,
  "ENV_RSS_DEST" TEXT(255) COLLATE NOCASE, "ENV_RSS_SUJET" TEXT(255) COLLATE NOCASE,
  "ENV_TEXTE_ERREUR" MEMO COLLATE NOCASE, "ENV_TYPE_EMETTEUR" TEXT(255) COLLATE NOCASE, "ENV_TYPE_FACTURE" SHORT,
  "ENV_TYPE_FLUX" TEXT(1) COLLATE NOCASE);
CREATE UNIQUE INDEX "ENVOI_LOT.ENV_CODE" ON "ENVOI_LOT" ("ENV_CODE");
-- The other acts the practice enters (G, V, CS), at the price of their rows in ssv_prestation_base.
INSERT INTO saisie_actesE (SPECIALITE, ACTE_SAISI, ACTE, ACTE_EQUIV, COEF_AUTORISE, COMPLEMENT_PREST, QUALIF_DEPENSE, PRIX_ACTE) VALUES
  ('ALL', 'G', 'G', 'G', '0', ' ', ' ', 30), ('ALL', 'V', 'V', 'V', '0', ' ', ' ', 30), ('ALL', 'CS', 'CS', 'CS', '0', ' ', ' ', 30);
-- A CCAM act the practice bills outside the referential (the referential's engine lists none here).
INSERT INTO ActesCCAM (CodeActeCCAM, Libelle, PrixUnitaire, CodeRegroupement) VALUES ('DEQP003', 'Électrocardiographie sur au moins 12 dérivations', 14.26, 'ATM');
-- The care sheet's SNCF prescriber speciality reads its RATP opening (Yes/No) from specialites.
ALTER TABLE specialites ADD COLUMN "ouvratp" BIT DEFAULT 0;
-- The acts subject to prior approval (the care sheet's "Entente préalable" reads it for each NGAP act); the referential
-- that fills it is not here: no act is listed, the chosen approval then goes on every line.
CREATE TABLE "entente" ("codeprestation" TEXT(5) COLLATE NOCASE, "coefficient" DOUBLE, "specialite" SHORT);
-- The signed and unsigned blocks of each stored care sheet (stockage_FSE, by SFSE_CODE_STOCK = SDES_CODE) and
-- the tariff formulas of its acts (stockage_STS); the sending, the archive and the purge read them.
CREATE TABLE "stockage_FSE" ("SFSE_CODE" INTEGER PRIMARY KEY AUTOINCREMENT, "SFSE_CODE_STOCK" LONG, "SFSE_SIGNEE" BIT DEFAULT 0,
  "SFSE_SSVBLOC" MEMO COLLATE NOCASE);
CREATE INDEX "stockage_FSE.SFSE_CODE_STOCK" ON "stockage_FSE" ("SFSE_CODE_STOCK");
CREATE TABLE "stockage_STS" ("SSTS_CODE" INTEGER PRIMARY KEY AUTOINCREMENT, "SSTS_CODE_STOCK" LONG, "SSTS_TYPE" TEXT(1) COLLATE NOCASE,
  "SSTS_SSVBLOC" MEMO COLLATE NOCASE);
-- A lot's number of sendings (the lots' list tells a first sending from a resending by it).
ALTER TABLE ENVOI_LOT ADD COLUMN "NB_TRANS" SHORT DEFAULT 0;
-- The return files received (RECEPTION_ARL: mailbox, file, its path), the acknowledgements read from them
-- (ARL, one row a lot, joined to ENVOI_LOT by ENV_CODE_ARL) and the processing errors of lots and care
-- sheets (ERREURS_RSP, the "messages de service" screen). Empty at the start.
CREATE TABLE "RECEPTION_ARL" ("REC_CODE" INTEGER PRIMARY KEY AUTOINCREMENT, "REC_CODEBAL" TEXT(50) COLLATE NOCASE,
  "REC_NOM_FICHIER" TEXT(255) COLLATE NOCASE, "REC_CHEMIN_FICHIER" TEXT(255) COLLATE NOCASE, "REC_DATE_RECEPT" DATETIME);
CREATE INDEX "RECEPTION_ARL.REC_CODEBAL" ON "RECEPTION_ARL" ("REC_CODEBAL", "REC_NOM_FICHIER");
CREATE TABLE "ARL" ("ARL_CODE" INTEGER PRIMARY KEY AUTOINCREMENT, "ARL_CODE_RECEPTION" LONG, "ARL_NUMERO" LONG, "ARL_DATE_CREATION" DATETIME,
  "ARL_TYPE_EMETTEUR" SHORT, "ARL_EMETTEUR" TEXT(50) COLLATE NOCASE, "ARL_NO_DESTINATAIRE" TEXT(50) COLLATE NOCASE, "ARL_NO_LOT" LONG,
  "ARL_DATE_RECEPT" DATETIME, "ARL_TYPE_CODE_TRAIT" TEXT(10) COLLATE NOCASE, "ARL_CODE_TRAIT" TEXT(50) COLLATE NOCASE,
  "ARL_LIBELLE_TRAIT" TEXT(255) COLLATE NOCASE, "ARL_LOT_MAJ" BIT DEFAULT 0, "ARL_FSE_MAJ" BIT DEFAULT 0);
CREATE INDEX "ARL.ARL_CODE_RECEPTION" ON "ARL" ("ARL_CODE_RECEPTION");
CREATE TABLE "ERREURS_RSP" ("ERSP_IDENT" INTEGER PRIMARY KEY AUTOINCREMENT, "ERSP_DATE_RSP" DATETIME, "ERSP_NO_FSE" LONG,
  "ERSP_NO_LOT" TEXT(30) COLLATE NOCASE, "ERSP_NO_LOT_RSP" TEXT(30) COLLATE NOCASE, "ERSP_NO_LOT_TRANS" TEXT(30) COLLATE NOCASE,
  "ERSP_LIBELLE" TEXT(255) COLLATE NOCASE, "ERSP_REMARQUES" MEMO COLLATE NOCASE, "ERSP_CODEBAL" TEXT(50) COLLATE NOCASE,
  "ERSP_NOM_FICHIER" TEXT(255) COLLATE NOCASE, "ERSP_CHEMIN_FICHIER" TEXT(255) COLLATE NOCASE, "ERSP_CORRIGEE" BIT DEFAULT 0,
  "ERSP_DATE_CORR" DATETIME, "ERSP_SIGNALEE" BIT DEFAULT 0, "ERSP_DATE_SIGN" DATETIME);
-- The payments of each care sheet (paiements: the patient's, and the third-party shares still due, "Suivi des
-- Tiers Payant"), the acts billed (actes, the acts' statistics) and the payment returns read from the RSP
-- files (retourpaiements, one row a paid line, identRSP = REC_CODE). Empty at the start.
CREATE TABLE "paiements" ("identpaiement" LONG, "nofse" LONG, "novisite" LONG, "identps" LONG, "identpatient" LONG,
  "patient" TEXT(255) COLLATE NOCASE, "payeur" TEXT(50) COLLATE NOCASE, "banquepayeur" TEXT(50) COLLATE NOCASE,
  "montantpaye" DOUBLE, "montantdu" DOUBLE, "montanttotal" DOUBLE, "devise" TEXT(1) COLLATE NOCASE, "hp" TEXT(1) COLLATE NOCASE,
  "modereglement" TEXT(2) COLLATE NOCASE, "typetierspayant" TEXT(4) COLLATE NOCASE, "remisenbanque" TEXT(50) COLLATE NOCASE,
  "datefds" DATETIME, "datepaiement" DATETIME, "datevisite" DATETIME);
CREATE INDEX "paiements.nofse" ON "paiements" ("nofse");
CREATE TABLE "actes" ("ident" INTEGER PRIMARY KEY AUTOINCREMENT, "nofse" LONG, "DateFSE" DATETIME, "IdPS" LONG, "idpatient" LONG,
  "Prestation" TEXT(5) COLLATE NOCASE, "prixacte" DOUBLE, "monnaie" TEXT(1) COLLATE NOCASE, "coefficient" DOUBLE, "quantite" SHORT,
  "diviseur" SHORT, "patient" TEXT(255) COLLATE NOCASE);
CREATE INDEX "actes.nofse" ON "actes" ("nofse");
CREATE TABLE "retourpaiements" ("ident" INTEGER PRIMARY KEY AUTOINCREMENT, "identRSP" LONG, "fsecreation" LONG, "facture" TEXT(50) COLLATE NOCASE,
  "datecreation" DATETIME, "dernieredate" DATETIME, "nompatient" TEXT(50) COLLATE NOCASE, "prenompatient" TEXT(50) COLLATE NOCASE,
  "regimeemetteur" TEXT(2) COLLATE NOCASE, "caisseemetteur" TEXT(3) COLLATE NOCASE, "centreemetteur" TEXT(4) COLLATE NOCASE,
  "numeroemetteur" TEXT(20) COLLATE NOCASE, "archivage" TEXT(50) COLLATE NOCASE, "destinataire" TEXT(50) COLLATE NOCASE,
  "datecomptable" DATETIME, "libellevir1" TEXT(255) COLLATE NOCASE, "libellevir2" TEXT(255) COLLATE NOCASE, "payeur" TEXT(50) COLLATE NOCASE,
  "typeretour" TEXT(10) COLLATE NOCASE, "lieuexecution" TEXT(10) COLLATE NOCASE, "complementfacture" TEXT(10) COLLATE NOCASE,
  "lot" TEXT(20) COLLATE NOCASE, "datecreationlot" DATETIME, "typefacturePS" TEXT(10) COLLATE NOCASE, "datefacturation" DATETIME,
  "traitementAMC" TEXT(10) COLLATE NOCASE, "Natureass" TEXT(10) COLLATE NOCASE, "immatass" TEXT(15) COLLATE NOCASE,
  "cleimmatass" TEXT(2) COLLATE NOCASE, "nomass" TEXT(50) COLLATE NOCASE, "nomusageass" TEXT(50) COLLATE NOCASE,
  "prenomass" TEXT(50) COLLATE NOCASE, "NIRindiv" TEXT(15) COLLATE NOCASE, "cleNIRindiv" TEXT(2) COLLATE NOCASE,
  "bendnaiss" TEXT(10) COLLATE NOCASE, "benrnaiss" TEXT(10) COLLATE NOCASE, "bennom" TEXT(50) COLLATE NOCASE,
  "benprenom" TEXT(50) COLLATE NOCASE, "benunitegest" TEXT(10) COLLATE NOCASE, "Dateprescription" DATETIME, "datedessoins" DATETIME,
  "montantact" DOUBLE, "montantsup" DOUBLE, "depense" DOUBLE, "mtamodemande" DOUBLE, "mtamcdemande" DOUBLE, "tpcomp" DOUBLE,
  "mtcomp" DOUBLE, "basecomp" DOUBLE, "tcalsace" TEXT(1) COLLATE NOCASE, "mtalsace" DOUBLE, "AMCDEST" TEXT(10) COLLATE NOCASE,
  "IDENTAMC" TEXT(15) COLLATE NOCASE, "montantdu" DOUBLE, "montantpaye" DOUBLE, "typetierspayant" TEXT(4) COLLATE NOCASE,
  "detlibelle" TEXT(80) COLLATE NOCASE, "detperiode" TEXT(1) COLLATE NOCASE, "detdeb" TEXT(8) COLLATE NOCASE, "detfin" TEXT(8) COLLATE NOCASE,
  "detcodif" TEXT(5) COLLATE NOCASE, "retourtraite" TEXT(1) COLLATE NOCASE, "devise" TEXT(1) COLLATE NOCASE, "remarques" MEMO COLLATE NOCASE);
CREATE INDEX "retourpaiements.identRSP" ON "retourpaiements" ("identRSP");
CREATE INDEX "retourpaiements.fsecreation" ON "retourpaiements" ("fsecreation");
-- The template's acts in the referential: their nomenclature (prestations), their rules (prestadiv: natures of
-- insurance allowed, O/N, and the theoretical rates; prestaqual: qualities of the beneficiary and expense
-- qualifiers allowed) and their Social Security price for the doctors' specialty, 1 (prixprestE, numero: the
-- price's number). The sheet's S.S. tariff is the price, its rate the theoretical rate of the patient's regime.
ALTER TABLE prestations ADD COLUMN "libelle" TEXT(255) COLLATE NOCASE;
ALTER TABLE prestations ADD COLUMN "forcage" TEXT(10) COLLATE NOCASE;
ALTER TABLE prixprestE ADD COLUMN "numero" LONG;
CREATE TABLE "prestadiv" ("codeprestation" TEXT(10) COLLATE NOCASE, "actnatass" TEXT(1) COLLATE NOCASE, "actnatasm" TEXT(1) COLLATE NOCASE,
  "actnatasat" TEXT(1) COLLATE NOCASE, "prescription" TEXT(1) COLLATE NOCASE, "coefficient" TEXT(1) COLLATE NOCASE, "coefmin" SINGLE,
  "coefmax" SINGLE, "inddepl" TEXT(1) COLLATE NOCASE, "majnuit" TEXT(1) COLLATE NOCASE, "trtheorRGA" SINGLE, "TRtheorAMPIN3" SINGLE,
  "TRtheorAMPI" SINGLE, "trtheorCRPCEN" SINGLE, "SDSMG" BIT DEFAULT 0, "actnatassmg" BIT DEFAULT 0);
CREATE INDEX "prestadiv.codeprestation" ON "prestadiv" ("codeprestation");
CREATE TABLE "prestaqual" ("codeprestation" TEXT(10) COLLATE NOCASE, "assure" BIT DEFAULT 0, "conjoint" BIT DEFAULT 0,
  "conjointdivorce" BIT DEFAULT 0, "concubin" BIT DEFAULT 0, "conjointsepare" BIT DEFAULT 0, "conjointveuf" BIT DEFAULT 0,
  "enfant" BIT DEFAULT 0, "collateral" BIT DEFAULT 0, "autreayantdroit" BIT DEFAULT 0, "actegratuit" BIT DEFAULT 0,
  "entente" BIT DEFAULT 0, "exigence" BIT DEFAULT 0, "nonremb" BIT DEFAULT 0, "deplanp" BIT DEFAULT 0, "da" BIT DEFAULT 0,
  "dm" BIT DEFAULT 0, "daed" BIT DEFAULT 0, "dmde" BIT DEFAULT 0, "ageminm" SHORT, "agemina" SHORT, "agemaxm" SHORT, "agemaxa" SHORT,
  "T2Bis_NC_BS_CMU_ACS" SHORT, "T2Bis_NC_BS_Autres" SHORT, "T2Bis_S1_Contrat_Optam" SHORT, "T2Bis_S1_Contrat_Aucun" SHORT,
  "T2Bis_S2_Contrat_Optam" SHORT, "T2Bis_S2_Contrat_Aucun_BS_CMU_ACS" SHORT, "T2Bis_S2_Contrat_Aucun_BS_Autres" SHORT);
CREATE INDEX "prestaqual.codeprestation" ON "prestaqual" ("codeprestation");
-- The acts the replacing practitioners may not bill and the exemptions of the care pathway (T153): none.
CREATE TABLE "T153" ("prestation" TEXT(10) COLLATE NOCASE, "acteCCAM" TEXT(13) COLLATE NOCASE, "justifexo" TEXT(2) COLLATE NOCASE,
  "natureassu" TEXT(1) COLLATE NOCASE);
INSERT INTO prestations (code, libelle, Type, typenomenclature, groupefonctgeneral, groupefonctdetail, codageaffine, nonsoumisemtm) VALUES
  ('C', 'Consultation', 'A', 'NGAP', '', '', 0, 0), ('G', 'Consultation de médecine générale', 'A', 'NGAP', '', '', 0, 0),
  ('V', 'Visite', 'A', 'NGAP', '', '', 0, 0), ('CS', 'Consultation spécialiste', 'A', 'NGAP', '', '', 0, 0);
INSERT INTO prestadiv (codeprestation, actnatass, actnatasm, actnatasat, prescription, coefficient, inddepl, majnuit, trtheorRGA, TRtheorAMPIN3,
  TRtheorAMPI, trtheorCRPCEN) VALUES ('C', 'O', 'O', 'O', 'N', 'N', 'N', 'O', 70, 70, 70, 70), ('G', 'O', 'O', 'O', 'N', 'N', 'N', 'O', 70, 70, 70, 70),
  ('V', 'O', 'O', 'O', 'N', 'N', 'O', 'O', 70, 70, 70, 70), ('CS', 'O', 'O', 'O', 'N', 'N', 'N', 'O', 70, 70, 70, 70);
INSERT INTO prestaqual (codeprestation, assure, conjoint, conjointdivorce, concubin, conjointsepare, conjointveuf, enfant, collateral,
  autreayantdroit, actegratuit, entente, exigence, nonremb, deplanp, da, dm, daed, dmde)
  SELECT code, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1 FROM prestations;
INSERT INTO prixprestE (numero, prestation, specia, zonetarif, convention, debutvalid, finvalid, prixconv, prixauto, Majordjf, Majornuit) VALUES
  (1, 'C', 1, 0, 1, '2000-01-01 00:00:00', '3999-12-31 00:00:00', 25, 25, 0, 0),
  (2, 'G', 1, 0, 1, '2000-01-01 00:00:00', '3999-12-31 00:00:00', 30, 30, 0, 0),
  (3, 'V', 1, 0, 1, '2000-01-01 00:00:00', '3999-12-31 00:00:00', 30, 30, 0, 0),
  (4, 'CS', 1, 0, 1, '2000-01-01 00:00:00', '3999-12-31 00:00:00', 30, 30, 0, 0);
-- The offline readers (TLA) configured, with their serial number and the range of care sheet numbers they
-- use (enteteNumeroFse); the Sesam Vitale set-up screen lists them. None at first.
CREATE TABLE "TLA" ("codeTLA" INTEGER PRIMARY KEY AUTOINCREMENT, "identTLA" TEXT(20) COLLATE NOCASE, "versionLogiciel" TEXT(20) COLLATE NOCASE,
  "numeroSerie" TEXT(30) COLLATE NOCASE, "enteteNumeroFse" LONG, "typeFonct" TEXT(10) COLLATE NOCASE, "nbreIdentFact" SHORT,
  "supprime" BIT DEFAULT 0);
-- The Vitale cards in opposition (their serial number on 20 digits), from the opposition list; a card read is
-- checked against it. None at first.
CREATE TABLE "oppositionvitale" ("noserie" TEXT(20) COLLATE NOCASE);
CREATE INDEX "oppositionvitale.noserie" ON "oppositionvitale" ("noserie");
-- The patients outside the care pathway (T152: by scheme, fund, centre, age range, NIR or complementary
-- contract), which the rights screen checks for a Vitale card's beneficiary; none at first.
CREATE TABLE "T152" ("regime" SHORT, "caisse" SHORT, "centre" SHORT, "agemina" SHORT, "agemaxa" SHORT,
  "NIR" TEXT(15) COLLATE NOCASE, "mutuelle" TEXT(10) COLLATE NOCASE, "libelle" TEXT(255) COLLATE NOCASE);
-- The ages of direct access (and out of direct access) to a specialty, which the rights screen's care pathway
-- reads for a Vitale card's beneficiary; none set: no direct-access rule.
ALTER TABLE specialites ADD COLUMN "adsagemin" SHORT;
ALTER TABLE specialites ADD COLUMN "adsagemax" SHORT;
ALTER TABLE specialites ADD COLUMN "hadsagemin" SHORT;
ALTER TABLE specialites ADD COLUMN "hadsagemax" SHORT;
-- The care pathway's rules that the rights screen and the care sheet read for a Vitale card's beneficiary: the
-- periods after the practitioner's installation (t18), the rates out of the pathway (T14), the coordination
-- surcharges by convention (T17BIS); none at first: no rule applies.
CREATE TABLE "t18" ("contexte" SHORT, "specialite" SHORT, "durval" SHORT);
CREATE TABLE "T14" ("natureassu" TEXT(1) COLLATE NOCASE, "regime" SHORT, "caisse" SHORT, "Prestation" TEXT(10) COLLATE NOCASE,
  "justifexo" TEXT(2) COLLATE NOCASE, "parcours" TEXT(50) COLLATE NOCASE, "topMT" TEXT(1) COLLATE NOCASE, "tauxhorsparcours" DOUBLE);
CREATE TABLE "T17BIS" ("convention" SHORT, "coord" BIT DEFAULT 0, "acte" TEXT(10) COLLATE NOCASE, "encmu" BIT DEFAULT 0, "horscmu" BIT DEFAULT 0);
-- The acts of emergency care, out of the care pathway (T05BIS: the act, its CCAM code and modifier, its
-- complement), which the consultation's care pathway checks; none at first.
CREATE TABLE "T05BIS" ("Prestation" TEXT(10) COLLATE NOCASE, "ccam" TEXT(13) COLLATE NOCASE, "modCCAM" TEXT(4) COLLATE NOCASE,
  "complement" TEXT(4) COLLATE NOCASE);
-- The rates of reimbursement by scheme, kind of practitioner and coverage code (tauremb1), which a care sheet's
-- act reads: the general scheme's 70 % for a prescriber and the common coverage (code 00100: the ALD flag 0 then
-- the situation 0100, as the demo Vitale card stubs/CpsPkcs11/carte-vitale-demo.txt gives them).
CREATE TABLE "tauremb1" ("regimepat" SHORT, "typeps" TEXT(1) COLLATE NOCASE, "codecouverture" TEXT(5) COLLATE NOCASE,
  "debutvalid" DATETIME, "finvalid" DATETIME, "ald" TEXT(1) COLLATE NOCASE, "accident" TEXT(1) COLLATE NOCASE,
  "prest" TEXT(10) COLLATE NOCASE, "tauxremb" SHORT, "justifexo" SHORT);
INSERT INTO tauremb1 (regimepat, typeps, codecouverture, debutvalid, finvalid, tauxremb, justifexo) VALUES
  (1, 'R', '00100', '2000-01-01 00:00:00', '3999-12-31 00:00:00', 70, 0);
-- A stored care sheet's beneficiary's birth date (dd/mm/yyyy), which the sheet's storing writes and its print reads.
ALTER TABLE stockage_DES ADD COLUMN "SDES_NAISSBENEF" TEXT(10) COLLATE NOCASE;
-- The payment modes a care sheet's payment offers (modereglement: identifiers below 10 by default).
CREATE TABLE "modereglement" ("ident" SHORT, "libelle" TEXT(50) COLLATE NOCASE);
INSERT INTO modereglement (ident, libelle) VALUES (0, 'Espèces'), (1, 'Chèque'), (2, 'Carte bancaire'), (3, 'Virement'),
  (4, 'Tiers payant'), (5, 'Autre');
