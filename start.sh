#!/bin/bash
# Starts ValroVio under Mono: the SQL Server stand-in on 127.0.0.1:14330 (data in data/ValroVio.sqlite,
# made from src/Schema/ValroVio.sql when new), then ValroVio.exe. Without a display it uses Xvfb :77.
set -e
cd "$(dirname "$0")"
dotnet build src/ValroVio.vbproj -nologo -v q
dotnet build stubs/SqlServer/SqlServer.vbproj -nologo -v q
mkdir -p data
if [ -f src/Schema/ValroVio.sql ]; then
    mono stubs/SqlServer/bin/Debug/net48/SqlServer.exe --db data/ValroVio.sqlite --schema src/Schema/ValroVio.sql --port 14330 &
    SQLPID=$!
    trap 'kill $SQLPID 2>/dev/null' EXIT
    sleep 2
fi
if [ -z "$DISPLAY" ]; then
    Xvfb :77 -screen 0 1280x1024x24 >/dev/null 2>&1 &
    export DISPLAY=:77
    sleep 1
fi
cd src/bin/Debug/net48
MONO_IOMAP=all mono ValroVio.exe "$@"
