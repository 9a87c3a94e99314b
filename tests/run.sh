#!/usr/bin/env bash
# Builds the program, the stand-ins in stubs/ and the tests, then runs the tests with NUnit's
# console runner under Mono on a virtual X display (Xvfb). Ends with "N passed, N failed".
set -u
cd "$(dirname "$0")/.."
dotnet build tests/GarreFen.Tests.vbproj -nologo -v q || exit 1
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/nunit.consolerunner/3.16.3/tools/nunit3-console.exe"
log=$(mktemp)
xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" tests/bin/Debug/net48/GarreFen.Tests.exe --inprocess --noresult | tee "$log"
status=${PIPESTATUS[0]}
sed -n 's/^ *Test Count: [0-9]*, Passed: \([0-9]*\), Failed: \([0-9]*\),.*/\1 passed, \2 failed/p' "$log"
rm -f "$log"
exit "$status"
