#!/usr/bin/env bash
# The program's start: bash run.sh [FormClass]   (SalesForm when none is given)
# Builds when needed, prepares the databases, the printer and the stand-ins, then runs the
# program with Mono on the caller's DISPLAY.
set -e
cd "$(dirname "$0")"
exe=src/bin/Debug/net48/part.exe
if [ ! -f "$exe" ] || [ -n "$(find src stubs -newer "$exe" -type f -not -path '*/bin/*' -not -path '*/obj/*' | head -1)" ]; then
  dotnet build -v q -nologo src/part.vbproj >&2 && touch "$exe"
fi
mkdir -p Data
[ -f Data/zyjxc.mdb ] || sqlite3 Data/zyjxc.mdb < src/Data/zyjxc.sql
bash stubs/printer.sh >/dev/null 2>&1 || echo "printer not started" >&2
export MONO_IOMAP=all
exec mono "$exe" "$@"
