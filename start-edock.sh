#!/usr/bin/env bash
# Starts eDock with every stand-in it needs: MariaDB and the SQL Server stand-in
# (stubs/SqlServer/db.sh), a printer if the machine has none (stubs/printer.sh), then eDock under Mono on the current display ($DISPLAY).
# The database side is stopped again when eDock ends.
set -euo pipefail
cd "$(dirname "$0")"
root=$(pwd)
dotnet build 002_eDock/src/eDock.vbproj -v q -nologo > /dev/null
dotnet build stubs/SqlServer/SqlServer.vbproj -v q -nologo > /dev/null
bash stubs/SqlServer/db.sh start
bash stubs/printer.sh
trap 'bash "$root/stubs/SqlServer/db.sh" stop' EXIT
cd 002_eDock/src/bin/Debug/net48
LANG=en_US.UTF-8 MONO_IOMAP=all mono eDock.exe "$@"
