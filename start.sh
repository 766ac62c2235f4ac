#!/bin/bash
# start.sh <Program> [args]: prepares the data folder under the drive root and starts the program.
cd "$(dirname "$0")"
source ./env.sh
bash stubs/printing/setup-cups.sh
prog="$1"; shift
case "$prog" in
  TalsaRia) exe=013_TalsaRia/src/bin/Debug/TalsaRia.exe ;;
  Transfert) exe=009_Transfert/src/bin/Debug/Transfert.exe ;;
  Verifinstall) exe=014_Verifinstall/src/bin/Debug/Verifinstall.exe ;;
  Welrenex) exe=016_Welrenex/src/bin/Debug/Welrenex.exe ;;
  LanceurTeleAssistance) exe=020_LanceurTeleAssistance/src/bin/Debug/LanceurTeleAssistance.exe ;;
  *) echo "unknown program: $prog"; exit 2 ;;
esac
[ -f "$exe" ] || bash build.sh || exit 1
exec "${XRUN[@]}" "${RUNENV[@]}" mono "$exe" "$@"
