#!/bin/bash
# Starts the program under Mono (and Xvfb, where no DISPLAY is set) with its local services.
# Arguments are passed on as start parameters, e.g. bash tools/start.sh /MaxProt
set -euo pipefail
cd "$(dirname "$0")/.."
bash tools/setup.sh
. tools/env.sh
dotnet build -nologo -v q src/ObveZo.vbproj
cd src/bin/Debug/net48 && exec mono ObveZo.exe "$@"
