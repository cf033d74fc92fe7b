#!/bin/bash
# Starts one program: ./start.sh lannero | ./start.sh miroza
# Builds it, starts the project's MariaDB (scripts/db.sh), lays out a working folder .run/<program>/ with the
# settings files, and runs the program under Mono on the current DISPLAY.
set -e
ROOT="$(cd "$(dirname "$0")" && pwd)"
case "$1" in
    lannero) PROJ=001_lannero/src/lannero.vbproj; EXE=lannero.exe ;;
    miroza) PROJ=002_miroZa/src/miroZa.vbproj; EXE=miroZa.exe ;;
    *) echo "usage: $0 lannero|miroza"; exit 2 ;;
esac
cd "$ROOT"
dotnet build "$PROJ" -nologo -v:q -c Debug
source scripts/db.sh
WORK="$ROOT/.run/$1"
mkdir -p "$WORK"
cp "$(dirname "$PROJ")"/bin/Debug/net48/* "$WORK/"
cp settings/* "$WORK/"
cd "$WORK"
MONO_IOMAP=all exec mono "$EXE"
