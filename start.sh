#!/usr/bin/env bash
# Builds the program and the stand-in servers, starts the stand-in (an HTTP proxy on 127.0.0.1),
# then the program under Mono with http_proxy pointing at it (on a virtual display with a window
# manager when none is set).
set -euo pipefail
cd "$(dirname "$0")"
port=${STANDIN_PORT:-8642}
dotnet build src/Cytatro.vbproj -nologo -v q
dotnet build stubs/StandIn.vbproj -nologo -v q
dotnet build stubs/explorer/Explorer.vbproj -nologo -v q
mono stubs/bin/Debug/StandIn.exe "$port" > stubs/standin.log 2>&1 &
standin=$!
trap 'kill $standin' EXIT
export http_proxy=http://127.0.0.1:$port
export PATH="$PWD/stubs/bin/desktop:$PATH" BROWSER="$PWD/stubs/bin/desktop/explorer.exe"
cd src/bin/Debug
if [ -n "${DISPLAY:-}" ]; then mono Cytatro.exe; else xvfb-run -a -s "-screen 0 1280x900x24" sh -c "openbox & sleep 1; mono Cytatro.exe"; fi
