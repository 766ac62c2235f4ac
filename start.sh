#!/bin/bash
# start.sh <Program> [args]: prepares the data folder under the drive root and starts the program.
cd "$(dirname "$0")"
source ./env.sh
prog="$1"; shift
case "$prog" in
  Welrenex) exe=016_Welrenex/src/bin/Debug/Welrenex.exe ;;
  LanceurTeleAssistance) exe=020_LanceurTeleAssistance/src/bin/Debug/LanceurTeleAssistance.exe ;;
  *) echo "unknown program: $prog"; exit 2 ;;
esac
[ -f "$exe" ] || bash build.sh || exit 1
exec "${XRUN[@]}" "${RUNENV[@]}" mono "$exe" "$@"
