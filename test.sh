#!/bin/bash
# Builds everything, then runs every test project under Mono; ends with "N passed, N failed".
cd "$(dirname "$0")"
bash build.sh || { echo "build failed"; echo "0 passed, 1 failed"; exit 1; }
source ./env.sh
bash stubs/printing/setup-cups.sh
# The smart-card service (pcsc-lite) that the WinScard stand-in talks to.
pgrep -x pcscd >/dev/null || { mkdir -p /run/pcscd; /usr/sbin/pcscd; }
# The insurer's tele-services platform (stand-in stubs/ServeurLPS), on loopback as the programs' .config say.
(echo >/dev/tcp/127.0.0.1/18031) 2>/dev/null || { setsid mono stubs/ServeurLPS/bin/Debug/ServeurLPS.exe >/dev/null 2>&1 & }
# Pro Santé Connect, the practitioners' sign-in service (stand-in stubs/ServeurPSC), on loopback as the programs' .config say.
(echo >/dev/tcp/127.0.0.1/18034) 2>/dev/null || { setsid mono stubs/ServeurPSC/bin/Debug/ServeurPSC.exe >/dev/null 2>&1 & }
export WIN_DRIVE_ROOT="$TOP/.run/test-root"
rm -rf "$WIN_DRIVE_ROOT"; mkdir -p "$WIN_DRIVE_ROOT/c"
bash stubs/mail/setup-mail.sh
RUNNER="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')nunit.consolerunner/3.22.0/tools/nunit3-console.exe"
# One X server for the whole run, where no display is set.
if [ -z "${DISPLAY:-}" ]; then
  rm -f "$TOP/.run/xdisplay"
  Xvfb -displayfd 4 -screen 0 1280x1024x24 -nolisten tcp 4>"$TOP/.run/xdisplay" 2>/dev/null &
  xpid=$!; trap 'kill $xpid 2>/dev/null' EXIT
  for _ in $(seq 100); do [ -s "$TOP/.run/xdisplay" ] && break; sleep 0.1; done
  export DISPLAY=":$(cat "$TOP/.run/xdisplay")"
  # The display number is written before the server takes clients: wait until one is taken.
  for _ in $(seq 100); do xdpyinfo >/dev/null 2>&1 && break; sleep 0.1; done
fi
# The stand-in DMP server (stubs/ServeurDMP) on loopback, its records under the test drive root.
mono stubs/ServeurDMP/bin/Debug/ServeurDMP.exe http://127.0.0.1:18032/ "$WIN_DRIVE_ROOT/ServeurDMP" >/dev/null 2>&1 &
trap "kill $! ${xpid:-} 2>/dev/null" EXIT
passed=0; failed=0
for proj in $(dotnet sln Teltarex.sln list | grep '^tests/'); do
  name=$(basename "$proj"); name=${name%.*}
  dll="$(dirname "$proj")/bin/Debug/$name.dll"
  # Tests that run a program in its own application domain (category LanceLeProgramme) get their own
  # process: under Mono, the program's assemblies loaded there clash with those the other tests load.
  wheres=("")
  grep -qa LanceLeProgramme "$dll" && wheres=("cat != LanceLeProgramme" "cat == LanceLeProgramme")
  for where in "${wheres[@]}"; do
  log="$TOP/.run/$name${where:+.${where:4:2}}.log"
  timeout 3600 "${RUNENV[@]}" mono "$RUNNER" --inprocess --noresult --nocolor ${where:+--where "$where"} "$dll" > "$log" 2>&1
  line=$(grep -m1 "^ *Test Count:" "$log")
  p=$(sed -n 's/.*Passed: \([0-9]*\).*/\1/p' <<<"$line"); f=$(sed -n 's/.*Failed: \([0-9]*\).*/\1/p' <<<"$line")
  if [ -z "$p" ]; then p=0; f=1; fi
  [ "$f" != 0 ] && { echo "== $dll $where"; sed -n '/Errors, Failures and Warnings/,/Test Run Summary/p' "$log"; tail -5 "$log"; }
  echo "$(basename "$dll")${where:+ ($where)}: $p passed, $f failed"
  passed=$((passed + p)); failed=$((failed + f))
  done
done
echo "$passed passed, $failed failed"
[ "$failed" = 0 ]
