-- basesemp.mdb: the drug base in the code's own layout, with three drugs. make-data.sh has already made
-- the tables tNN (num and f0 to fu, text); here their typed fields, the other tables and the rows.
-- A drug: t4b is the speciality (f0 its code, f1 its form t25.f0, f2 its name), t00 its packs (num ends
-- with 0: type 0; f0 the speciality, f1 the pack code that t01, t0k and t63 key on, f3 the short name,
-- fg the name, f7 and f8 the unit (t24) and the units in the pack, fj the form t25.f2, fk the class t14),
-- cor the number of the drug (t00.num \ 10) for the old prescriptions, t01 the price and t1d its
-- refund mode.

CREATE TABLE version ("num" LONG DEFAULT 0, "version" SHORT DEFAULT 0, "date" DATETIME, "commentaire" MEMO COLLATE NOCASE DEFAULT '', "flg" LONG DEFAULT 0, "euro" BIT DEFAULT 0);
CREATE INDEX "version.num" ON version ("num");
INSERT INTO version (num, version, "date", commentaire) SELECT 0, majeur, datetime('now', 'localtime'), 'Démo' FROM _v;
INSERT INTO version (num, version, "date", commentaire) SELECT 1, sous_version, datetime('now', 'localtime'), '' FROM _v;
-- The date of the base (RechercheDateBaseMed): "8" and yymmdd, the day it is made.
CREATE TABLE tfb ("f0" TEXT(255) COLLATE NOCASE, "f1" MEMO COLLATE NOCASE);
INSERT INTO tfb VALUES ('ods', '8' || substr(strftime('%Y%m%d', 'now'), 3));

ALTER TABLE t00 ADD COLUMN "fretire" BIT DEFAULT 0;
ALTER TABLE t00 ADD COLUMN "fhopital" BIT DEFAULT 0;
ALTER TABLE t00 ADD COLUMN "fclassesemp" TEXT(255) COLLATE NOCASE;
ALTER TABLE t00 ADD COLUMN "fmedbis" MEMO COLLATE NOCASE;
ALTER TABLE t00 ADD COLUMN "fprix" DOUBLE DEFAULT 0;
ALTER TABLE t00 ADD COLUMN "fprixrmbt" DOUBLE DEFAULT 0;
ALTER TABLE t00 ADD COLUMN "fprixucd" DOUBLE DEFAULT 0;
ALTER TABLE t00 ADD COLUMN "fnbucd" DOUBLE DEFAULT 0;
ALTER TABLE t00 ADD COLUMN "fCache1" BIT DEFAULT 0;
CREATE INDEX "t00.f1" ON t00 ("f1");
ALTER TABLE t0g ADD COLUMN "fretire" BIT DEFAULT 0;
ALTER TABLE t0g ADD COLUMN "fhopital" BIT DEFAULT 0;
ALTER TABLE t0g ADD COLUMN "fclassesemp" TEXT(255) COLLATE NOCASE;
ALTER TABLE t0g ADD COLUMN "fmedbis" MEMO COLLATE NOCASE;
ALTER TABLE t0g ADD COLUMN "fprix" DOUBLE DEFAULT 0;
ALTER TABLE t0g ADD COLUMN "fprixrmbt" DOUBLE DEFAULT 0;
ALTER TABLE t0g ADD COLUMN "fprixucd" DOUBLE DEFAULT 0;
ALTER TABLE t0g ADD COLUMN "fnbucd" DOUBLE DEFAULT 0;
ALTER TABLE t0g ADD COLUMN "fCache1" BIT DEFAULT 0;
ALTER TABLE t0h ADD COLUMN "fretire" BIT DEFAULT 0;
ALTER TABLE t0h ADD COLUMN "fhopital" BIT DEFAULT 0;
ALTER TABLE t0h ADD COLUMN "fclassesemp" TEXT(255) COLLATE NOCASE;
ALTER TABLE t0h ADD COLUMN "fmedbis" MEMO COLLATE NOCASE;
ALTER TABLE t0h ADD COLUMN "fprix" DOUBLE DEFAULT 0;
ALTER TABLE t0h ADD COLUMN "fprixrmbt" DOUBLE DEFAULT 0;
ALTER TABLE t0h ADD COLUMN "fprixucd" DOUBLE DEFAULT 0;
ALTER TABLE t0h ADD COLUMN "fnbucd" DOUBLE DEFAULT 0;
ALTER TABLE t0h ADD COLUMN "fCache1" BIT DEFAULT 0;
ALTER TABLE t0i ADD COLUMN "fretire" BIT DEFAULT 0;
ALTER TABLE t0i ADD COLUMN "fhopital" BIT DEFAULT 0;
ALTER TABLE t0i ADD COLUMN "fclassesemp" TEXT(255) COLLATE NOCASE;
ALTER TABLE t0i ADD COLUMN "fmedbis" MEMO COLLATE NOCASE;
ALTER TABLE t0i ADD COLUMN "fprix" DOUBLE DEFAULT 0;
ALTER TABLE t0i ADD COLUMN "fprixrmbt" DOUBLE DEFAULT 0;
ALTER TABLE t0i ADD COLUMN "fprixucd" DOUBLE DEFAULT 0;
ALTER TABLE t0i ADD COLUMN "fnbucd" DOUBLE DEFAULT 0;
ALTER TABLE t0i ADD COLUMN "fCache1" BIT DEFAULT 0;
ALTER TABLE t4e ADD COLUMN "fretire" BIT DEFAULT 0;
ALTER TABLE t4e ADD COLUMN "fhopital" BIT DEFAULT 0;
ALTER TABLE t4e ADD COLUMN "fclassesemp" TEXT(255) COLLATE NOCASE;
ALTER TABLE t4e ADD COLUMN "fmedbis" MEMO COLLATE NOCASE;
ALTER TABLE t4e ADD COLUMN "fprix" DOUBLE DEFAULT 0;
ALTER TABLE t4e ADD COLUMN "fprixrmbt" DOUBLE DEFAULT 0;
ALTER TABLE t4e ADD COLUMN "fprixucd" DOUBLE DEFAULT 0;
ALTER TABLE t4e ADD COLUMN "fnbucd" DOUBLE DEFAULT 0;
ALTER TABLE t4e ADD COLUMN "fCache1" BIT DEFAULT 0;
ALTER TABLE t4b ADD COLUMN "gé" LONG DEFAULT 0;
ALTER TABLE t4b ADD COLUMN "fretire" BIT DEFAULT 0;
ALTER TABLE t4b ADD COLUMN "fhopital" BIT DEFAULT 0;
ALTER TABLE t4b ADD COLUMN "fflgdci" BIT DEFAULT 0;
ALTER TABLE t4b ADD COLUMN "fclassesemp" TEXT(255) COLLATE NOCASE;
ALTER TABLE t4b ADD COLUMN "flibelledci" TEXT(255) COLLATE NOCASE;
ALTER TABLE t4b ADD COLUMN "fprixucd" DOUBLE DEFAULT 0;
ALTER TABLE t4b ADD COLUMN "fCache1" BIT DEFAULT 0;
CREATE INDEX "t4b.gé" ON t4b ("gé");
-- t25, the forms, has only the fields f0 to f4: the drug load joins it with t4b and reads t4b's other fields unqualified.
DROP TABLE t25;
CREATE TABLE t25 ("num" LONG, "f0" TEXT(255) COLLATE NOCASE, "f1" TEXT(255) COLLATE NOCASE, "f2" TEXT(255) COLLATE NOCASE,
  "f3" TEXT(255) COLLATE NOCASE, "f4" TEXT(255) COLLATE NOCASE);
CREATE INDEX "t25.num" ON t25 (num);
CREATE INDEX "t25.f0" ON t25 (f0);

CREATE TABLE cor ("num" LONG DEFAULT 0, "nom" MEMO COLLATE NOCASE DEFAULT '', "nomred" TEXT(255) COLLATE NOCASE DEFAULT '', "unite_vente" TEXT(255) COLLATE NOCASE DEFAULT '', "cip" TEXT(255) COLLATE NOCASE DEFAULT '', "agrement" SHORT DEFAULT 0, "NumMedv7" LONG DEFAULT 0, "NumMedv8" LONG DEFAULT 0);
CREATE UNIQUE INDEX "cor.num" ON cor ("num");
CREATE TABLE med_base ("num" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "code_ss" TEXT(255) COLLATE NOCASE DEFAULT '', "nb_unite_prise" DOUBLE DEFAULT 0, "num_unite_prise" LONG DEFAULT 0, "prix" DOUBLE DEFAULT 0, "produits" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "med_base.num" ON med_base ("num");
CREATE TABLE med_unite ("num" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "nom_edition" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "med_unite.num" ON med_unite ("num");
CREATE TABLE PosoUnite ("num" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "nompluriel" TEXT(255) COLLATE NOCASE DEFAULT '', "nom_edition" TEXT(255) COLLATE NOCASE DEFAULT '', "CoeffUnitePoso" DOUBLE DEFAULT 0);
CREATE UNIQUE INDEX "PosoUnite.num" ON PosoUnite ("num");
CREATE TABLE PosoFrequence ("num" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "nom_edition" TEXT(255) COLLATE NOCASE DEFAULT '', "FlgAvecUnite" BIT DEFAULT 0, "UniteJour" DOUBLE DEFAULT 0, "FlgMultiple" BIT DEFAULT 0);
CREATE UNIQUE INDEX "PosoFrequence.num" ON PosoFrequence ("num");
CREATE TABLE PosoDuree ("num" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "nom_edition" TEXT(255) COLLATE NOCASE DEFAULT '', "UniteJour" DOUBLE DEFAULT 0);
CREATE UNIQUE INDEX "PosoDuree.num" ON PosoDuree ("num");
CREATE TABLE Forme ("num" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "unite_poso" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "Forme.num" ON Forme ("num");
CREATE INDEX "Forme.nom" ON Forme ("nom");
CREATE TABLE clasthe01 ("num" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE TABLE clasthe02 ("num" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE TABLE clasthe03 ("num" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE TABLE clasthe04 ("num" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE TABLE med_section ("num" LONG DEFAULT 0, "num_section" LONG DEFAULT 0, "num_nom_section" LONG DEFAULT 0);
CREATE INDEX "med_section.num-num_section" ON med_section ("num", "num_section");
CREATE TABLE med_composition_produit ("num" LONG DEFAULT 0, "num_section" LONG DEFAULT 0, "ordre" LONG DEFAULT 0, "num_sub" LONG DEFAULT 0, "quantite" DOUBLE DEFAULT 0, "unite" LONG DEFAULT 0);
CREATE INDEX "med_composition_produit.num-num_section-ordre" ON med_composition_produit ("num", "num_section", "ordre");
CREATE TABLE med_composition_uv ("num" LONG DEFAULT 0, "ordre" LONG DEFAULT 0, "num_contenu" LONG DEFAULT 0);
CREATE INDEX "med_composition_uv.num-ordre" ON med_composition_uv ("num", "ordre");
CREATE TABLE med_libelle ("num" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE TABLE med_substance ("num" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '');
CREATE TABLE med_regime_ss ("num" LONG DEFAULT 0, "taux" DOUBLE DEFAULT 0);

-- The three drugs.
INSERT INTO t4b (num, "gé", f0, f1, f2, f3, f7, fp, fs, fclassesemp, flibelledci) VALUES
  (1, 1, '100001', '01', 'PARACETAMOL 500 mg, comprimé', '60000001', '0', '0', 'PARACETAMOL 500 mg, comprimé', '1', 'PARACETAMOL'),
  (2, 2, '100002', '02', 'AMOXICILLINE 1 g, comprimé dispersible', '60000002', '0', '0', 'AMOXICILLINE 1 g, comprimé dispersible', '1', 'AMOXICILLINE'),
  (3, 3, '100003', '01', 'IBUPROFENE 200 mg, comprimé enrobé', '60000003', '0', '0', 'IBUPROFENE 200 mg, comprimé enrobé', '1', 'IBUPROFENE');
INSERT INTO t00 (num, f0, f1, f2, f3, fg, fs, f7, f8, fj, fk, fclassesemp, fprix, fprixrmbt, fprixucd, fnbucd) VALUES
  (10010, '100001', '1000101', '3400900000011', 'PARACETAMOL 500MG CPR B/16', 'PARACETAMOL 500 mg, comprimé, boîte de 16', 'PARACETAMOL 500 mg, comprimé, boîte de 16', '1', '16', '01', '1', '1', 2.18, 1.42, 0.14, 16),
  (10020, '100002', '1000201', '3400900000028', 'AMOXICILLINE 1G CPR DISP B/6', 'AMOXICILLINE 1 g, comprimé dispersible, boîte de 6', 'AMOXICILLINE 1 g, comprimé dispersible, boîte de 6', '1', '6', '02', '1', '1', 2.92, 1.9, 0.49, 6),
  (10030, '100003', '1000301', '3400900000035', 'IBUPROFENE 200MG CPR B/20', 'IBUPROFENE 200 mg, comprimé enrobé, boîte de 20', 'IBUPROFENE 200 mg, comprimé enrobé, boîte de 20', '1', '20', '01', '1', '1', 1.94, 1.26, 0.1, 20);
INSERT INTO cor (num, nom, nomred, unite_vente) VALUES (0, '', '', '10');
INSERT INTO cor (num, nom, nomred, unite_vente, cip, NumMedv8) VALUES
  (1001, 'PARACETAMOL 500 mg, comprimé, boîte de 16', 'PARACETAMOL 500MG CPR B/16', '1000101', '3400900000011', 10010),
  (1002, 'AMOXICILLINE 1 g, comprimé dispersible, boîte de 6', 'AMOXICILLINE 1G CPR DISP B/6', '1000201', '3400900000028', 10020),
  (1003, 'IBUPROFENE 200 mg, comprimé enrobé, boîte de 20', 'IBUPROFENE 200MG CPR B/20', '1000301', '3400900000035', 10030);
INSERT INTO t25 (f0, f1, f2) VALUES ('01', 'comprimé', '01'), ('02', 'comprimé dispersible', '02');
INSERT INTO t24 (f0, f1, f2, f3, f4, f5, f6, f7) VALUES ('1', 'comprimé', '0', '1', 'cp', 'comprimé', 'comprimé', 'comprimés');
INSERT INTO t14 (f0, f1) VALUES ('1', 'Médicament');
INSERT INTO t01 (f0, f3, f6, f7) VALUES ('1000101', '2,18', '3', '1'), ('1000201', '2,92', '3', '1'), ('1000301', '1,94', '3', '1');
-- t1d, the refund modes, has only the fields the price lookup reads beside t01's (joined, a shared name is ambiguous).
CREATE TABLE t1d ("num" LONG, "f0" TEXT(255) COLLATE NOCASE, "f1" TEXT(255) COLLATE NOCASE, "f2" TEXT(255) COLLATE NOCASE,
  "f3" TEXT(255) COLLATE NOCASE, "f4" TEXT(255) COLLATE NOCASE);
CREATE INDEX "t1d.num" ON t1d (num);
CREATE INDEX "t1d.f0" ON t1d (f0);
INSERT INTO t1d (f0, f1, f2, f3, f4) VALUES ('1', 'Remboursement à 65 %', '3', '0,65', '0');

-- Posology lists.
INSERT INTO PosoUnite (num, nom, nompluriel, nom_edition, CoeffUnitePoso) VALUES (1, 'comprimé', 'comprimés', '¤ comprimé(s)', 1), (2, 'gélule', 'gélules', '¤ gélule(s)', 1), (3, 'sachet', 'sachets', '¤ sachet(s)', 1), (4, 'cuillère-mesure', 'cuillères-mesures', '¤ cuillère(s)-mesure(s)', 1);
INSERT INTO med_unite (num, nom, nom_edition) VALUES (1, 'comprimé', '¤ comprimé(s)'), (2, 'gélule', '¤ gélule(s)'), (3, 'sachet', '¤ sachet(s)');
INSERT INTO Forme (num, nom, unite_poso) VALUES (1, 'comprimé', '1'), (2, 'gélule', '2'), (3, 'sachet', '3');
INSERT INTO PosoFrequence (num, nom, nom_edition, FlgAvecUnite, UniteJour, FlgMultiple) VALUES
  (101, 'par jour', '¤ fois par jour', -1, 1, -1), (102, 'le matin', 'le matin', 0, 1, 0),
  (103, 'matin, midi et soir', 'le matin, le midi et le soir', 0, 0.33, -1), (104, 'matin et soir', 'le matin et le soir', 0, 0.5, -1);
INSERT INTO PosoDuree (num, nom, nom_edition, UniteJour) VALUES (1, 'jour(s)', 'pendant ¤ jour(s)', 1), (2, 'semaine(s)', 'pendant ¤ semaine(s)', 7), (3, 'mois', 'pendant ¤ mois', 30.5);
-- The packs' CIP13 also in fd, where the prescription reads it (CIPACL13: saved posologies, coded lines).
UPDATE t00 SET fd = f2;
-- A substance (t54: code f0, name f2) in the first drug (t07: speciality f0, product f1, substance f2; t08 the same
-- product, fb 0), for the search by substance.
INSERT INTO t54 (num, f0, f2, f3) VALUES (1, '500001', 'PARACETAMOL', '0');
INSERT INTO t07 (f0, f1, f2) VALUES ('100001', '1', '500001');
INSERT INTO t08 (f0, f1, fb) VALUES ('100001', '1', '0');
-- What the drug load (MajSpecialiteDansMedicament) reads of a speciality: its short name f8, its flags ff, fg, fj;
-- and the route of the first drug (t0a: speciality f0, route f1; t15: route f0, name f1, code f2).
UPDATE t4b SET f8 = substr(f2, 1, instr(f2, ',') - 1), ff = '0', fg = '0', fj = '0';
INSERT INTO t15 (f0, f1, f2) VALUES ('1', 'orale', '1');
INSERT INTO t0a (f0, f1) VALUES ('100001', '1');
-- t4n, the CIM-10 codes (f0 its number, f2 its name, f3 its code) that the patient's ALD lists by the codes of
-- ../src/tables/ALD_CIM10.csv.
INSERT INTO t4n (num, f0, f2, f3) VALUES (1, '1', 'Insuffisance cardiaque', 'I50'), (2, '2', 'Diabète sucré de type 1', 'E10'),
  (3, '3', 'Diabète sucré de type 2', 'E11'), (4, '4', 'Maladie d''Alzheimer', 'G30'), (5, '5', 'Maladie de Parkinson', 'G20');
-- The ATC classes (t42: code f0, name f2) of the three drugs (t4b.fa), from the group to the substance: the
-- search by ATC class lists a level's classes under the one chosen above it, and the drugs of the finest one.
INSERT INTO t42 (num, f0, f2) VALUES (1, 'J', 'Anti-infectieux généraux à usage systémique'),
  (2, 'J01', 'Antibactériens à usage systémique'), (3, 'J01C', 'Bêtalactamines : pénicillines'),
  (4, 'J01CA', 'Pénicillines à large spectre'), (5, 'J01CA04', 'Amoxicilline'), (6, 'M', 'Muscle et squelette'),
  (7, 'M01', 'Anti-inflammatoires et antirhumatismaux'), (8, 'M01A', 'Anti-inflammatoires non stéroïdiens'),
  (9, 'M01AE', 'Dérivés de l''acide propionique'), (10, 'M01AE01', 'Ibuprofène'), (11, 'N', 'Système nerveux'),
  (12, 'N02', 'Analgésiques'), (13, 'N02B', 'Autres analgésiques et antipyrétiques'), (14, 'N02BE', 'Anilides'),
  (15, 'N02BE01', 'Paracétamol');
UPDATE t4b SET fa = CASE f0 WHEN '100001' THEN 'N02BE01' WHEN '100002' THEN 'J01CA04' ELSE 'M01AE01' END;
-- The monograph of each drug (t5e: speciality f0, its monograph f1 in BaseSempAbstract's t5c), for its details.
INSERT INTO t5e (num, f0, f1) VALUES (1, '100001', '1'), (2, '100002', '2'), (3, '100003', '3');
-- The therapeutic intentions (t50: code f0, name f1, kind f4; 2 an intention the search by intention lists, 1 a group
-- of drugs), the specialities of each group (t52: group f0, speciality f1, link f2 2994) and the intentions a group
-- serves (t51: group f0, intention f1, link f2 2993): an intention chosen lists the drugs of its groups.
INSERT INTO t50 (num, f0, f1, f4) VALUES (1, '1', 'Douleur', '2'), (2, '2', 'Fièvre', '2'), (3, '3', 'Infection bactérienne', '2'),
  (4, '4', 'Antalgiques antipyrétiques', '1'), (5, '5', 'Anti-inflammatoires non stéroïdiens', '1'), (6, '6', 'Pénicillines', '1');
INSERT INTO t52 (f0, f1, f2) VALUES ('4', '100001', '2994'), ('5', '100003', '2994'), ('6', '100002', '2994');
INSERT INTO t51 (f0, f1, f2) VALUES ('4', '1', '2993'), ('5', '1', '2993'), ('4', '2', '2993'), ('5', '2', '2993'), ('6', '3', '2993');
