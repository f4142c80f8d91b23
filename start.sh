#!/usr/bin/env bash
# Starts the station on the current DISPLAY with the SQL Server stand-in on 127.0.0.1:1433, which
# it starts first unless something already listens there.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src/ReworkFix.vbproj -nologo -v q
dotnet build stubs/SqlServer/SqlServer.vbproj -nologo -v q
listening() { (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null; }
if ! listening; then
    mono stubs/SqlServer/bin/Debug/net48/SqlServer.exe 1433 >/dev/null &
    until listening; do sleep 0.2; done
fi
cd src/bin/Debug/net48
exec mono ReworkFix.exe
