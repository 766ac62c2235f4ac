-- BaseSempAbstract.mdb: the drug monographs (t5c: f0 the monograph of t5e.f1, f3 its text), empty here.
-- Made into altybase\BaseSempAbstract.mdb by make-data.sh.
CREATE TABLE t5c ("num" LONG, "f0" TEXT(255) COLLATE NOCASE, "f1" TEXT(255) COLLATE NOCASE, "f2" TEXT(255) COLLATE NOCASE, "f3" MEMO COLLATE NOCASE);
CREATE INDEX "t5c.f0" ON t5c ("f0");
CREATE TABLE med_abstrat ("num" LONG DEFAULT 0, "nom" TEXT(255) COLLATE NOCASE DEFAULT '', "texte" MEMO COLLATE NOCASE DEFAULT '');
CREATE UNIQUE INDEX "med_abstrat.num" ON med_abstrat ("num");
