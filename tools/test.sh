#!/bin/bash
# Builds the program, the stand-ins and the tests, and runs the tests under Mono and Xvfb.
set -uo pipefail
cd "$(dirname "$0")/.."
. tools/env.sh
dotnet build -nologo -v q tests/ObveZo.Tests/ObveZo.Tests.vbproj || exit 1
BIN=tests/ObveZo.Tests/bin/Debug/net48
# The runner is run from the tests' folder, which the program then takes as its own folder.
cp ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/* "$BIN/"
OUT=$(mktemp)
(cd "$BIN" && timeout 1800 mono xunit.console.exe ObveZo.Tests.dll -parallel none -noshadow "$@") 2>&1 | tee "$OUT"
TOTAL=$(grep -oP 'Total: \K[0-9]+' "$OUT" | tail -1); FAILED=$(grep -oP 'Failed: \K[0-9]+' "$OUT" | tail -1)
ERRS=$(grep -oP 'Errors: \K[0-9]+' "$OUT" | tail -1)
TOTAL=${TOTAL:-0}; FAILED=$(( ${FAILED:-0} + ${ERRS:-0} ))
echo "$(( TOTAL - FAILED )) passed, ${FAILED} failed"
[ "$TOTAL" -gt 0 ] && [ "$FAILED" -eq 0 ]
