#!/bin/bash
# make-data.sh [folder]: makes IxraNix's sample install media (run by build.sh), into folder (default
# data/bin/IxraNix), which start.sh puts in drive D: (D:\IxraNix). IxraNix's own media is not here.
# DradaVio's IxraNix install copies it into <destination>\ref as its script IxraNix.txt says, then lays out:
#   bd/ixranix.mdb   the IxraNix base, from 005's template ../../005_CommunicationLibrary/host/ixranix.sql
#                    (Jet SQL: its #dates# and text fields are written here as the DAO stand-in keeps them)
#   bd/ixranixc.mdb, bd/planches.mdb, bd/medic.mdb: the accounting, drawings and drug-list bases (*.sql)
#   bd/fisime?.mdb   the bases of the specialties that Setup offers (fisimep.mdb Pédiatre...), which the
#                    install puts in place of ixranix.mdb: here each is the IxraNix base; bd/planchel.mdb,
#                    bd/plancheg.mdb, ORL's and Gynécologue's drawings, each the drawings base
#   fisim32.ini      IxraNix's settings; ixranix.exe, an empty placeholder of the program (the update looks for it)
set -e
cd "$(dirname "$0")"
out="${1:-bin/IxraNix}"
rm -rf "$out.tmp"; mkdir -p "$out.tmp/bd"
sed -E -e "s|#([0-9]{2})/([0-9]{2})/([0-9]{4})#|'\3-\1-\2 00:00:00'|g" -e 's/(TEXT\([0-9]+\)|MEMO)/\1 COLLATE NOCASE/g' \
  ../../005_CommunicationLibrary/host/ixranix.sql | sqlite3 -bail "$out.tmp/bd/ixranix.mdb"
for b in ixranixc planches medic; do sqlite3 -bail "$out.tmp/bd/$b.mdb" ".read $b.sql"; done
for b in fisimeo fisimee fisimea fisimec fisimep fisimem fisimer fisimen fisimel fisimeg; do cp "$out.tmp/bd/ixranix.mdb" "$out.tmp/bd/$b.mdb"; done
for b in planchel plancheg; do cp "$out.tmp/bd/planches.mdb" "$out.tmp/bd/$b.mdb"; done
cp IxraNix.txt fisim32.ini "$out.tmp/" && : > "$out.tmp/ixranix.exe"
rm -rf "$out"; mv "$out.tmp" "$out"
