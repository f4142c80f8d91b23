#!/usr/bin/env bash
# Builds the station, its stand-ins and its tests, then runs the tests with mono under Xvfb. The
# cases that hang on the time of day run under libfaketime at the times their categories name.
set -euo pipefail
cd "$(dirname "$0")/.."
missing=$(for p in mono-complete xvfb xauth faketime; do dpkg -s $p >/dev/null 2>&1 || echo $p; done)
if [ -n "$missing" ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $missing >/dev/null
fi
dotnet build tests/ReworkFix.Tests.vbproj -nologo -v q
console="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/nunit.consolerunner/3.16.3/tools/nunit3-console.exe"
cd tests/bin/Debug/net48
xvfb-run -a mono "$console" ReworkFix.Tests.dll --noresult
xvfb-run -a faketime '2026-12-31 22:00:00' mono "$console" ReworkFix.Tests.dll --noresult --where "cat == At2200"
xvfb-run -a faketime '2027-01-01 03:00:00' mono "$console" ReworkFix.Tests.dll --noresult --where "cat == Night"
