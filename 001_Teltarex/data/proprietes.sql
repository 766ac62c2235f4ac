-- Read by make-data.sh after each base's own SQL: the properties DAO kept on every table of the
-- templates (AjouteProprietes in BasBase.vb), which the DAO stand-in keeps in __dao_meta. A base's
-- own SQL sets sep_demo, max_demo and reparation; here the others: rights, names, and every field
-- Required (the rule of the templates' fields, AjouteChamp), empty strings allowed in text fields.
CREATE TABLE IF NOT EXISTS __dao_meta (tbl TEXT COLLATE NOCASE, objet TEXT COLLATE NOCASE, prop TEXT COLLATE NOCASE, type INTEGER, valeur, PRIMARY KEY (tbl, objet, prop));
CREATE TEMP VIEW _tables AS SELECT name FROM sqlite_master WHERE type = 'table' AND name NOT LIKE '\_\_%' ESCAPE '\' AND name NOT LIKE 'sqlite\_%' ESCAPE '\';
INSERT OR IGNORE INTO __dao_meta SELECT name, '', 'sep_demo', 4, 0 FROM _tables;
INSERT OR IGNORE INTO __dao_meta SELECT name, '', 'max_demo', 4, 0 FROM _tables;
INSERT OR IGNORE INTO __dao_meta SELECT name, '', 'reparation', 3, 2 FROM _tables;
INSERT OR IGNORE INTO __dao_meta SELECT name, '', 'rw', 3, -1 FROM _tables;
INSERT OR IGNORE INTO __dao_meta SELECT name, '', 'delete', 3, -1 FROM _tables;
INSERT OR IGNORE INTO __dao_meta SELECT name, '', 'rw_demo', 3, 0 FROM _tables;
INSERT OR IGNORE INTO __dao_meta SELECT name, '', 'delete_demo', 3, 0 FROM _tables;
INSERT OR IGNORE INTO __dao_meta SELECT name, '', 'nom', 12, name FROM _tables;
INSERT OR IGNORE INTO __dao_meta SELECT t.name, '', 'base', 12, v.base FROM _tables t, _v v;
INSERT OR IGNORE INTO __dao_meta SELECT t.name, 'c:' || c.name, 'AllowZeroLength', 1, -1 FROM _tables t, pragma_table_info(t.name) c
  WHERE c.type LIKE 'TEXT%' OR c.type = 'MEMO';
INSERT OR IGNORE INTO __dao_meta SELECT t.name, 'c:' || c.name, 'Required', 1, -1 FROM _tables t, pragma_table_info(t.name) c;
