-- BaseSempAbstract.mdb: the drug monographs (t5c: f0 the monograph of t5e.f1, f3 its text in HTML), one for each
-- drug of basesemp.sql.
-- Made into altybase\BaseSempAbstract.mdb by make-data.sh.
CREATE TABLE t5c ("num" LONG, "f0" TEXT(255) COLLATE NOCASE, "f1" TEXT(255) COLLATE NOCASE, "f2" TEXT(255) COLLATE NOCASE, "f3" MEMO COLLATE NOCASE);
CREATE INDEX "t5c.f0" ON t5c ("f0");
CREATE TABLE med_abstrat ("num" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "texte" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "med_abstrat.num" ON med_abstrat ("num");
INSERT INTO t5c (num, f0, f2, f3) VALUES
  (1, '1', 'PARACETAMOL 500 mg, comprimé', '<html><body><h3>PARACETAMOL 500 mg, comprimé</h3><p><b>Indications :</b> douleurs d''intensité légère à modérée, fièvre.</p><p><b>Posologie :</b> adulte, 1 à 2 comprimés par prise, à renouveler au bout de 4 heures au moins, sans dépasser 6 comprimés par jour.</p><p><b>Contre-indications :</b> insuffisance hépatocellulaire sévère.</p></body></html>'),
  (2, '2', 'AMOXICILLINE 1 g, comprimé dispersible', '<html><body><h3>AMOXICILLINE 1 g, comprimé dispersible</h3><p><b>Indications :</b> infections à germes sensibles (voies respiratoires, ORL, voies urinaires).</p><p><b>Posologie :</b> adulte, 2 à 3 g par jour en 2 ou 3 prises.</p><p><b>Contre-indications :</b> allergie aux bêtalactamines.</p></body></html>'),
  (3, '3', 'IBUPROFENE 200 mg, comprimé enrobé', '<html><body><h3>IBUPROFENE 200 mg, comprimé enrobé</h3><p><b>Indications :</b> douleurs d''intensité légère à modérée, états fébriles.</p><p><b>Posologie :</b> adulte, 1 à 2 comprimés par prise, sans dépasser 6 comprimés par jour.</p><p><b>Contre-indications :</b> ulcère gastro-duodénal évolutif, grossesse à partir du 6e mois.</p></body></html>');
