-- medic.mdb: the drug list of IxraNix's install media. The first install copies the rows flagged for the
-- speciality of fisetup2.ini [setupixranix] specia (general practice by default) into ixranix.mdb's
-- comboordo, then deletes this base (MajBdIxranix.makemdb); one drug for general practice and every
-- specialty's column, one for ORL, one for Gynécologue.
CREATE TABLE comboordo ("ident" LONG, "texte" TEXT(255) COLLATE NOCASE, "cip" TEXT(13) COLLATE NOCASE, "rmo" SHORT, "etat" SHORT,
  "codermo" TEXT(10) COLLATE NOCASE, "generaliste" BIT, "orl" BIT, "dermato" BIT, "dietetique" BIT, "endocrino" BIT, "metabolisme" BIT,
  "hemato" BIT, "gastroentero" BIT, "gyneco" BIT, "cardiolo" BIT, "neurologie" BIT, "ophtalmologie" BIT, "parasito" BIT,
  "pneumologie" BIT, "psychiatrie" BIT, "reatoxico" BIT, "rhumatologie" BIT, "stomatologie" BIT, "urologie" BIT, "immuno" BIT);
INSERT INTO comboordo (ident, texte, cip, rmo, etat, codermo, generaliste, orl, dermato, dietetique, endocrino, metabolisme, hemato, gastroentero, gyneco, cardiolo, neurologie, ophtalmologie, parasito, pneumologie, psychiatrie, reatoxico, rhumatologie, stomatologie, urologie, immuno)
  VALUES (1, 'PARACETAMOL 500 mg, comprimé', '', 0, 0, '', -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1);
INSERT INTO comboordo (ident, texte, cip, rmo, etat, codermo, orl) VALUES (2, 'BETAHISTINE 24 mg, comprimé', '', 0, 0, '', -1);
INSERT INTO comboordo (ident, texte, cip, rmo, etat, codermo, gyneco) VALUES (3, 'PROGESTERONE 100 mg, capsule molle', '', 0, 0, '', -1);
