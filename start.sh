#!/bin/bash
# Starts BeltaTec under Mono from this folder: builds it, creates the database from
# src/DB_ZALRIDOR2.sql when "Storage Card/DB_ZALRIDOR2.sdf" is missing, then runs the program.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src -nologo -v q
mkdir -p "Storage Card"
[ -f "Storage Card/DB_ZALRIDOR2.sdf" ] || sqlite3 "Storage Card/DB_ZALRIDOR2.sdf" < src/DB_ZALRIDOR2.sql
MONO_IOMAP=all mono src/bin/Debug/net48/BeltaTec.exe
