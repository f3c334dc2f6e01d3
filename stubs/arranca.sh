#!/usr/bin/env bash
# The start command: builds SB12 and the scale stand-in if needed, starts the pseudo-terminal pair,
# the scale stand-in and the printer stand-in, then runs SB12 from run/, the folder that holds COM1.
# The load on the plate is run/carga.txt, in kg with '.' decimal: echo 1.250 > run/carga.txt
set -e
source "$(dirname "$0")/entorno.sh"
carpeta="$raiz/run"
mkdir -p "$carpeta"
dotnet build -nologo -v q "$raiz/src"
dotnet build -nologo -v q "$raiz/stubs/Balanza"
[ -f "$carpeta/carga.txt" ] || echo 0.000 > "$carpeta/carga.txt"
rm -f "$carpeta/COM1" "$carpeta/BALANZA"
socat pty,link="$carpeta/COM1",raw,echo=0 pty,link="$carpeta/BALANZA",raw,echo=0 &
socat_pid=$!
trap 'kill $socat_pid $balanza_pid 2>/dev/null' EXIT
while [ ! -e "$carpeta/BALANZA" ]; do sleep 0.1; done
mono "$raiz/stubs/Balanza/bin/Debug/net48/Balanza.exe" "$carpeta/BALANZA" "$carpeta/carga.txt" "${NUMSERIE:-10000}" &
balanza_pid=$!
cd "$carpeta"
if [ -n "$DISPLAY" ]; then
  mono "$raiz/src/bin/Debug/net48/SB12.exe"
else
  xvfb-run -a -s "-screen 0 1280x400x24" mono "$raiz/src/bin/Debug/net48/SB12.exe"
fi
