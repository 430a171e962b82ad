#!/usr/bin/env bash
# Builds the program and the tests, then runs the tests under Mono on a virtual display.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build Cytatro.Tests.vbproj -nologo -v q
export PATH="$PWD/../stubs/bin/desktop:$PATH" BROWSER="$PWD/../stubs/bin/desktop/explorer.exe"
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
xvfb-run -a -s "-screen 0 1280x900x24" sh -c "openbox & sleep 1; mono $runner bin/Debug/Cytatro.Tests.dll -parallel none -noshadow" | tee /tmp/cytatro-tests.log
grep -E "Total:" /tmp/cytatro-tests.log | tail -1 | awk -F'[ ,]+' '{for(i=1;i<=NF;i++){if($i=="Total:")t=$(i+1);if($i=="Errors:")e=$(i+1);if($i=="Failed:")f=$(i+1)}} END{print t-e-f " passed, " e+f " failed"; exit (e+f>0)}'
