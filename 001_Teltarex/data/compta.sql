-- compta.mdb: the template of the old accounting bases compt<N>.mdb.
-- Made into compta.mdb by make-data.sh (the DAO stand-in's SQLite layout; proprietes.sql adds the table properties).

CREATE TABLE "version" ("num" LONG DEFAULT 0, "version" SHORT DEFAULT 0, "date" DATETIME, "commentaire" MEMO COLLATE NOCASE DEFAULT '', "flg" LONG DEFAULT 0, "euro" BIT DEFAULT 0);
CREATE INDEX "version.num" ON "version" ("num");
INSERT INTO version (num, version, "date", commentaire) SELECT 0, majeur, datetime('now', 'localtime'), 'Démo' FROM _v;
INSERT INTO version (num, version, "date", commentaire) SELECT 1, sous_version, datetime('now', 'localtime'), '' FROM _v;

CREATE TABLE __dao_meta (tbl TEXT COLLATE NOCASE, objet TEXT COLLATE NOCASE, prop TEXT COLLATE NOCASE, type INTEGER, valeur, PRIMARY KEY (tbl, objet, prop));
