#!/usr/bin/env bash
# Builds the program and starts it under Mono (on a virtual display when none is set).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src/Cytatro.vbproj -nologo -v q
cd src/bin/Debug
if [ -n "${DISPLAY:-}" ]; then exec mono Cytatro.exe; else exec xvfb-run -a -s "-screen 0 1280x900x24" mono Cytatro.exe; fi
