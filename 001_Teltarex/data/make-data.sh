#!/bin/bash
# make-data.sh [folder]: makes 001's template data from the SQL text beside it (run by build.sh).
# Each NAME.sql becomes an SQLite file NAME.mdb in the layout of the DAO stand-in (stubs/DAO), then
# proprietes.sql adds the table properties. Into folder (default data/bin):
#   etalon/   basecom basepat baseconsult basedocu basevar baseloc compta medecin (.mdb)
#   altybase/ Teltarex.mda (the empty system base), basesemp.mdb, BasePoso.mdb, BaseSempAbstract.mdb, DMP.mdb
#   altybase/ sesam32.mdb, the ZenveLio library's base (../../021_ZenveLio/data/sesam32.sql), and its CCAM.mdb (CCAM.sql)
#   altybase/annuaire/ the health directory's extracts (annuaire/*.txt, a sample)
#   Teltarex.ini, tcsoin.ini, fisisv32.ini, kermyse/Kermyse.ini (the secure mail's settings)
#   Documentation/LienDocumentation.ini (the help texts of the menu ?, Aide)
# The version rows hold the program's version (its AssemblyVersion attribute in ../src, else 0.0) as
# MainCommun computes it: the major, then the minor (0 counts as 1, below 100 times 100).
set -e
cd "$(dirname "$0")"
out="${1:-bin}"
ver=$(grep -rhoi --include='*.vb' 'AssemblyVersion("[0-9.]*' ../src | head -n 1 | cut -d'"' -f2)
maj=$(echo "${ver:-0.0}" | cut -d. -f1); min=$(echo "${ver:-0.0}" | cut -s -d. -f2)
min=${min:-0}; [ "$min" -eq 0 ] && min=1; [ "$min" -lt 100 ] && min=$((min * 100))
rm -rf "$out.tmp"; mkdir -p "$out.tmp/etalon" "$out.tmp/altybase"
fais() { # fais NAME FILE [SQL run first]
  sqlite3 -bail "$2" "CREATE TEMP TABLE _v (majeur, sous_version, base); INSERT INTO _v VALUES ($maj, $min, '$1');" \
    "$3" ".read $1.sql" ".read proprietes.sql"
}
# The drug base's tables tNN share one layout, num and the fields f0 to f9 and fa to fu (text); its
# SQL adds the typed fields and the rows.
tnn=""
for t in t00 t01 t02 t07 t08 t0a t0g t0h t0i t0j t0k t0l t0o t10 t11 t12 t14 t15 t16 t17 t18 t1a t1c \
  t1g t24 t25 t26 t27 t28 t2a t2c t2g t2l t2m t2p t2s t31 t34 t36 t37 t39 t3b t3c t3e t3f t42 t45 t49 t4a \
  t4b t4c t4d t4e t4k t4n t4s t50 t51 t52 t54 t55 t56 t57 t58 t59 t5a t5b t5e t5i t5j t60 t63; do
  c='"num" LONG'; for f in 0 1 2 3 4 5 6 7 8 9 a b c d e f g h i j k l m n o p q r s t u; do c="$c, \"f$f\" TEXT(255) COLLATE NOCASE"; done
  tnn="$tnn CREATE TABLE $t ($c); CREATE INDEX \"$t.num\" ON $t (num); CREATE INDEX \"$t.f0\" ON $t (f0);"
done
for b in basecom basepat baseconsult basedocu basevar baseloc compta medecin; do fais $b "$out.tmp/etalon/$b.mdb"; done
fais basesemp "$out.tmp/altybase/basesemp.mdb" "$tnn"
for b in BasePoso BaseSempAbstract DMP; do fais $b "$out.tmp/altybase/$b.mdb"; done
: > "$out.tmp/altybase/Teltarex.mda"
sqlite3 -bail "$out.tmp/altybase/sesam32.mdb" ".read ../../021_ZenveLio/data/sesam32.sql"
sqlite3 -bail "$out.tmp/altybase/CCAM.mdb" ".read ../../021_ZenveLio/data/CCAM.sql"
cp Teltarex.ini tcsoin.ini fisisv32.ini "$out.tmp/" && cp -r kermyse "$out.tmp/"
mkdir "$out.tmp/altybase/annuaire" && cp annuaire/*.txt "$out.tmp/altybase/annuaire/"
mkdir "$out.tmp/Documentation" && cp LienDocumentation.ini "$out.tmp/Documentation/"
rm -rf "$out"; mv "$out.tmp" "$out"
