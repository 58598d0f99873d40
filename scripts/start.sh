#!/bin/bash
# Starts the DC screen as a user runs it: MariaDB with the oedc database, then the program under
# Mono on the current display.
set -e
cd "$(dirname "$0")/.."
bash scripts/mariadb.sh oedc
dotnet build src -nologo -v q
exec mono src/bin/Debug/net48/MODOEUPDTDC.exe
