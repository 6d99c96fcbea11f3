#!/bin/bash
# Starts BeltaTec under Mono from this folder: builds it and the probe stand-in, creates the database
# from src/DB_ZALRIDOR2.sql when "Storage Card/DB_ZALRIDOR2.sdf" is missing, links COM8 here to the
# probe stand-in through socat, runs the program, and stops socat and the probe when it ends.
# Optional arguments: a calibration file and a readings file for the probe stand-in.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src -nologo -v q
dotnet build stubs/probe -nologo -v q
mkdir -p "Storage Card"
[ -f "Storage Card/DB_ZALRIDOR2.sdf" ] || sqlite3 "Storage Card/DB_ZALRIDOR2.sdf" < src/DB_ZALRIDOR2.sql
socat pty,raw,echo=0,link=COM8 pty,raw,echo=0,link=PROBE &
SOCAT=$!
trap 'kill ${PROBE:-} $SOCAT 2>/dev/null' EXIT
while [ ! -e PROBE ]; do sleep 0.1; done
mono stubs/probe/bin/Debug/net48/Probe.exe PROBE "$@" &
PROBE=$!
MONO_IOMAP=all mono src/bin/Debug/net48/BeltaTec.exe
