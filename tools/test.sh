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
OUT=$(mktemp)
if [ $# -gt 0 ]; then LAEUFE=("$*"); else
  LAEUFE=(); for k in $(grep -ho '^Public Class \w*Tests' tests/ObveZo.Tests/*.vb | awk '{print $3}'); do LAEUFE+=("-class ObveZo.Tests.$k"); done
fi
for l in "${LAEUFE[@]}"; do
  (cd "$BIN" && timeout 1200 mono xunit.console.exe ObveZo.Tests.dll -parallel none -noshadow $l) 2>&1 | tee -a "$OUT"
done
TOTAL=$(grep -oP 'Total: \K[0-9]+' "$OUT" | awk '{s+=$1} END {print s+0}'); FAILED=$(grep -oP '(Failed|Errors): \K[0-9]+' "$OUT" | awk '{s+=$1} END {print s+0}')
TOTAL=${TOTAL:-0}; FAILED=${FAILED:-0}
echo "$(( TOTAL - FAILED )) passed, ${FAILED} failed"
[ "$TOTAL" -gt 0 ] && [ "$FAILED" -eq 0 ]
