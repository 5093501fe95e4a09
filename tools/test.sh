#!/bin/bash
# Builds the program, the stand-ins and the tests, and runs the tests under Mono and Xvfb.
set -uo pipefail
cd "$(dirname "$0")/.."
. tools/env.sh
dotnet build -nologo -v q tests/ObveZo.Tests/ObveZo.Tests.vbproj || exit 1
BIN=tests/ObveZo.Tests/bin/Debug/net48
# The runner is run from the tests' folder, which the program then takes as its own folder.
cp ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/* "$BIN/"
# Each test class runs in a process of its own, as each starts the program once and leaves its
# windows as a user would; with arguments (e.g. -class X) they are passed on to one run.
if [ $# -gt 0 ]; then LAEUFE=("$*"); else
  LAEUFE=(); for k in $(grep -ho '^Public Class \w*Tests' tests/ObveZo.Tests/*.vb | awk '{print $3}'); do LAEUFE+=("-class ObveZo.Tests.$k"); done
fi
PASSED=0; FAILED=0
for l in "${LAEUFE[@]}"; do
  OUT=$(mktemp)
  (cd "$BIN" && timeout -k 10 900 mono xunit.console.exe ObveZo.Tests.dll -parallel none -noshadow $l) 2>&1 | tee "$OUT"
  RC=${PIPESTATUS[0]}
  T=$(grep -oP 'Total: \K[0-9]+' "$OUT" | awk '{s+=$1} END {print s+0}'); F=$(grep -oP '(Failed|Errors): \K[0-9]+' "$OUT" | awk '{s+=$1} END {print s+0}')
  # A run that fails, crashes or hangs (killed by the timeout) without counting a failure counts as one.
  if [ "$RC" -ne 0 ] && [ "$F" -eq 0 ]; then F=1; echo "Lauf fehlgeschlagen (Exit-Code $RC): $l"; fi
  PASSED=$(( PASSED + (T > F ? T - F : 0) )); FAILED=$(( FAILED + F ))
done
echo "${PASSED} passed, ${FAILED} failed"
[ "$PASSED" -gt 0 ] && [ "$FAILED" -eq 0 ]
