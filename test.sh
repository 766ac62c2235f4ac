#!/bin/bash
# Builds everything, then runs every test project under Mono; ends with "N passed, N failed".
cd "$(dirname "$0")"
bash build.sh || { echo "build failed"; echo "0 passed, 1 failed"; exit 1; }
source ./env.sh
bash stubs/printing/setup-cups.sh
export WIN_DRIVE_ROOT="$TOP/.run/test-root"
rm -rf "$WIN_DRIVE_ROOT"; mkdir -p "$WIN_DRIVE_ROOT/c"
RUNNER="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')nunit.consolerunner/3.22.0/tools/nunit3-console.exe"
passed=0; failed=0
for dll in tests/*/bin/Debug/*.Tests.dll; do
  log="$TOP/.run/$(basename "$dll" .dll).log"
  "${XRUN[@]}" "${RUNENV[@]}" mono "$RUNNER" --inprocess --noresult --nocolor "$dll" > "$log" 2>&1
  line=$(grep -m1 "^ *Test Count:" "$log")
  p=$(sed -n 's/.*Passed: \([0-9]*\).*/\1/p' <<<"$line"); f=$(sed -n 's/.*Failed: \([0-9]*\).*/\1/p' <<<"$line")
  if [ -z "$p" ]; then p=0; f=1; fi
  [ "$f" != 0 ] && { echo "== $dll"; sed -n '/Errors, Failures and Warnings/,/Test Run Summary/p' "$log"; tail -5 "$log"; }
  echo "$(basename "$dll"): $p passed, $f failed"
  passed=$((passed + p)); failed=$((failed + f))
done
echo "$passed passed, $failed failed"
[ "$failed" = 0 ]
