#!/usr/bin/env bash
# Starts eDock with every stand-in it needs: MariaDB and the SQL Server stand-in
# (stubs/SqlServer/db.sh), the scale stand-in (stubs/Scale) on 127.0.0.1:5001 (or $SCALE_PORT) with the
# weight read from ~/.edock/scale-weight (or $EDOCK_SCALE_WEIGHT), a printer if the machine has none
# (stubs/printer.sh), the on-screen keyboard stand-in (stubs/osk) as osk.exe in eDock's folder, where
# Process.Start("osk.exe") finds it, the labels' barcode font (stubs/BarcodeFont), then eDock under
# Mono on the current display ($DISPLAY).
# The database side and the scale are stopped again when eDock ends.
set -euo pipefail
cd "$(dirname "$0")"
root=$(pwd)
dotnet build eDock/src/eDock.vbproj -v q -nologo > /dev/null
dotnet build stubs/SqlServer/SqlServer.vbproj -v q -nologo > /dev/null
dotnet build stubs/Scale/Scale.vbproj -v q -nologo > /dev/null
dotnet build stubs/osk/osk.vbproj -v q -nologo > /dev/null
cp stubs/osk/bin/Debug/net48/osk.exe eDock/src/bin/Debug/net48/
dotnet build stubs/BarcodeFont/BarcodeFont.vbproj -v q -nologo > /dev/null
# The labels' barcode font (stubs/BarcodeFont) into ~/.fonts, where Mono's font list finds it.
mono stubs/BarcodeFont/bin/Debug/net48/BarcodeFont.exe > /dev/null && fc-cache "$HOME/.fonts"
bash stubs/SqlServer/db.sh start
weight=${EDOCK_SCALE_WEIGHT:-$HOME/.edock/scale-weight}
mkdir -p "$(dirname "$weight")"
mono stubs/Scale/bin/Debug/net48/Scale.exe "${SCALE_PORT:-5001}" "$weight" > "$(dirname "$weight")/scale.log" 2>&1 &
scale=$!
trap 'kill $scale 2> /dev/null; bash "$root/stubs/SqlServer/db.sh" stop' EXIT
bash stubs/printer.sh
cd eDock/src/bin/Debug/net48
LANG=en_US.UTF-8 MONO_IOMAP=all mono eDock.exe "$@"
