#!/bin/bash
# start.sh <Program> [args]: prepares the data folder under the drive root and starts the program.
cd "$(dirname "$0")"
source ./env.sh
bash stubs/printing/setup-cups.sh
bash stubs/mail/setup-mail.sh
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
  DradaVio) exe=017_DradaVio/src/bin/Debug/DradaVio.exe
    # IxraNix's sample install media (017_DradaVio/data), as on its CD-ROM in drive D: (D:\IxraNix); C:\FISI,
    # the practice's settings folder, where IxraNix keeps its copy of fisim32.ini.
    [ -d 017_DradaVio/data/bin ] || bash build.sh || exit 1
    mkdir -p "$WIN_DRIVE_ROOT/d" "$WIN_DRIVE_ROOT/c/FISI" && cp -ru 017_DradaVio/data/bin/IxraNix "$WIN_DRIVE_ROOT/d/" ;;
  HoteCommunication) exe=005_CommunicationLibrary/host/bin/Debug/HoteCommunication.exe ;;
  LanceurTeleAssistance) exe=020_LanceurTeleAssistance/src/bin/Debug/LanceurTeleAssistance.exe ;;
  Teltarex|Compta|Comptabilite|Paramétrage|"Sauve Recup"|"Réparation Base"|"Maj Pgm")
    # 001's seven programs run from C:\teltarex, where MainCommun reads Teltarex.ini beside the exe; the
    # data (Teltarex.ini, tcsoin.ini, etalon\ and altybase\ from the templates) is laid out on first start.
    d="$WIN_DRIVE_ROOT/c/teltarex"; data=001_Teltarex/data/bin
    [ -f "$(find 001_Teltarex/src/bin -name "$prog.exe" -print -quit 2>/dev/null)" ] && [ -d "$data" ] || bash build.sh || exit 1
    if [ ! -d "$d/altybase" ]; then
      mkdir -p "$d/altybase"
      cp -rp "$data/etalon" "$data/Documentation" "$data/kermyse" "$d/" && cp -rp "$data"/altybase/* "$d/altybase/"
      for b in basecom basepat baseconsult basedocu basevar baseloc; do cp -p "$d/etalon/$b.mdb" "$d/altybase/"; done
      cp "$data"/*.ini "$d/"
    fi
    cp -rpu "$(dirname "$(find 001_Teltarex/src/bin -name "$prog.exe" -print -quit)")"/. "$d/"
    # The CPS card manager that the DMP part starts (stubs/CCM), where the card-reader software puts it.
    mkdir -p "$WIN_DRIVE_ROOT/c/Program Files/santesocial/CPS" && cp -u stubs/CCM/bin/Debug/CCM.exe "$_/"
    # The backup destination that Teltarex.ini names ([sauvegarde]): a folder on drive D:.
    mkdir -p "$WIN_DRIVE_ROOT/d/sauvegarde"
    # The remote-assistance programs that "?" starts beside the programs: the stand-in under both names.
    for n in Tele_Assistance_Teltarex AnyDesk; do cp -u stubs/TeleAssistance/bin/Debug/TeleAssistance.exe "$d/$n.exe"; done
    # FISIpad, the SESAM-Vitale engine's editor that shows a care sheet's receipt (stubs/fisipad), beside them.
    cp -u stubs/fisipad/fisipad.exe "$d/"
    exe="$d/$prog.exe" ;;
  *) echo "unknown program: $prog"; exit 2 ;;
esac
[ -f "$exe" ] || bash build.sh || exit 1
# The insurer's tele-services platform (stand-in stubs/ServeurLPS), on loopback as the programs' .config say.
(echo >/dev/tcp/127.0.0.1/18031) 2>/dev/null || { setsid mono stubs/ServeurLPS/bin/Debug/ServeurLPS.exe >/dev/null 2>&1 & }
# Pro Santé Connect, the practitioners' sign-in service (stand-in stubs/ServeurPSC), on loopback as the programs' .config say.
(echo >/dev/tcp/127.0.0.1/18034) 2>/dev/null || { setsid mono stubs/ServeurPSC/bin/Debug/ServeurPSC.exe >/dev/null 2>&1 & }
# The stand-in DMP server (stubs/ServeurDMP) on loopback, its records under the drive root.
(: </dev/tcp/127.0.0.1/18032) 2>/dev/null || { setsid mono stubs/ServeurDMP/bin/Debug/ServeurDMP.exe http://127.0.0.1:18032/ "$WIN_DRIVE_ROOT/ServeurDMP" >/dev/null 2>&1 & }
exec "${XRUN[@]}" "${RUNENV[@]}" mono "$exe" "$@"
