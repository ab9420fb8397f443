#!/bin/bash
# Builds the program and its tests, then runs the tests under Mono in a virtual X display, with
# the stand-in controller that stubs/start.sh starts.
set -e
cd "$(dirname "$0")"
dotnet build DalveLin.Tests.vbproj
set -o pipefail
timeout 900 xvfb-run -a bash ../stubs/start.sh mono bin/Debug/net48/xunit.console.exe bin/Debug/net48/DalveLin.Tests.dll | tee /tmp/dalvelin-tests.log
# the runner's totals, in the plain form "N passed, N failed"
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\),.*/\1 \2 \3/p' /tmp/dalvelin-tests.log |
    awk '{ print $1 - $2 - $3 " passed, " $2 + $3 " failed" }'
