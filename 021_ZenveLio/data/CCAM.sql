-- The ZenveLio library's CCAM base (tcsoin.ini [general] baseccam): the practitioner's acts that the act
-- lists read (interface_entree_CCAM.getListeRechercheCCAM), none yet.
CREATE TABLE "CCAM_praticien" ("id" INTEGER PRIMARY KEY AUTOINCREMENT, "idps" LONG, "code_acte" TEXT(13) COLLATE NOCASE, "activite" SHORT, "phase" SHORT, "montant" DOUBLE, "libelle" TEXT(255) COLLATE NOCASE, "libelle_long" MEMO COLLATE NOCASE, "acteperso" BIT DEFAULT 0, "frequence" LONG DEFAULT 0);
