CREATE TABLE patient (identifiant LONG, nom TEXT(50), prenom TEXT(50), dnaiss DATETIME, datelunaire TEXT(8), secu TEXT(20), secuassu TEXT(20), archivage SHORT);
CREATE TABLE correspondance (identcorrespondance LONG, identifiant LONG, nom TEXT(50), nomfichier TEXT(255), datemaj DATETIME);
INSERT INTO patient VALUES (1, 'DUPONT', 'Jean', #02/01/1960#, '19600201', '1600275123456', '1600275123456', 0);
