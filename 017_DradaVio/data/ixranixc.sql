-- ixranixc.mdb: IxraNix's accounting base ([path] mdbc); the update aligns it with the media's copy, then
-- adds the acts numbered 1 to 100 that it lacks (MajBdIxranix.lancemaj_base_compta).
CREATE TABLE actes ("identacte" LONG, "libelle" TEXT(50) COLLATE NOCASE);
INSERT INTO actes VALUES (1, 'Consultation');
