-- planches.mdb: IxraNix's drawing plates; an install outside C:\ixranix points their folder (Chemin) at its data folder.
CREATE TABLE dessin ("nom" TEXT(50) COLLATE NOCASE, "Chemin" TEXT(255) COLLATE NOCASE);
