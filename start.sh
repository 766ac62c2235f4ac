#!/bin/bash
# start.sh <Program> [args]: prepares the data folder under the drive root and starts the program.
cd "$(dirname "$0")"
source ./env.sh
bash stubs/printing/setup-cups.sh
# The smart-card service (pcsc-lite) that the WinScard stand-in talks to.
pgrep -x pcscd >/dev/null || { mkdir -p /run/pcscd; /usr/sbin/pcscd; }
prog="$1"; shift
case "$prog" in
  pridavik) exe=018_pridavik/src/bin/Debug/pridavik.exe ;;
  Setup) exe=015_Setup/src/bin/Debug/Setup.exe ;;
  TalsaRia) exe=013_TalsaRia/src/bin/Debug/TalsaRia.exe ;;
  TCAscCB) exe=010_TCAscCB/src/bin/Debug/TCAscCB.exe ;;
  Transfert) exe=009_Transfert/src/bin/Debug/Transfert.exe ;;
  Verifinstall) exe=014_Verifinstall/src/bin/Debug/Verifinstall.exe ;;
  WindowsApplication1) exe=006_WindowsApplication1/src/bin/Debug/WindowsApplication1.exe
    # The card-reader layer's channels (galss.ini in C:\Windows): a sample with one serial channel.
    f="$WIN_DRIVE_ROOT/c/Windows/galss.ini"
    [ -f "$f" ] || { mkdir -p "${f%/*}"; printf '[CONFIG]\r\nNbCanaux=1\r\n[PROTOCOLE1]\r\nNomLib=PSS\r\n[CANAL1]\r\nProtocole=1\r\nIndex=1\r\nNbPAD=1\r\n[CANAL1.PAD1]\r\nNbLAD=2\r\n[CANAL1.PAD1.LAD1]\r\nNomLAD=CPS\r\n[CANAL1.PAD1.LAD2]\r\nNomLAD=Log_SV\r\n' > "$f"; } ;;
  Welrenex) exe=016_Welrenex/src/bin/Debug/Welrenex.exe ;;
  DradaVio) exe=017_DradaVio/src/bin/Debug/DradaVio.exe ;;
  HoteCommunication) exe=005_CommunicationLibrary/host/bin/Debug/HoteCommunication.exe ;;
  LanceurTeleAssistance) exe=020_LanceurTeleAssistance/src/bin/Debug/LanceurTeleAssistance.exe ;;
  *) echo "unknown program: $prog"; exit 2 ;;
esac
[ -f "$exe" ] || bash build.sh || exit 1
exec "${XRUN[@]}" "${RUNENV[@]}" mono "$exe" "$@"
