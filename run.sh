#!/usr/bin/env bash
# The program's start: bash run.sh [FormClass]   (SalesForm when none is given)
# Builds when needed, prepares the databases, the printer and the stand-ins, then runs the
# program with Mono on the caller's DISPLAY.
set -e
cd "$(dirname "$0")"
out=src/bin/Debug/net48
if [ ! -f "$out/.built" ] || [ -n "$(find src stubs -newer "$out/.built" -type f -not -path '*/bin/*' -not -path '*/obj/*' | head -1)" ]; then
  dotnet build -v q -nologo src/part.vbproj >&2
  dotnet build -v q -nologo stubs/tds/tds.vbproj >&2
  gcc -shared -fPIC -o "$out/libkernel32.so" stubs/kernel32.c $(pkg-config --cflags mono-2)
  touch "$out/.built"
fi
mkdir -p Data
[ -f Data/zyjxc.mdb ] || sqlite3 Data/zyjxc.mdb < src/Data/zyjxc.sql
[ -f Data/fuzhuang.db ] || sqlite3 Data/fuzhuang.db < src/Data/fuzhuang.sql
bash stubs/printer.sh >/dev/null 2>&1 || echo "printer not started" >&2
# The SQL Server stand-in, once, at the port App.config's str names.
if ! { [ -f Data/tds.pid ] && kill -0 "$(cat Data/tds.pid)" 2>/dev/null; }; then
  nohup mono stubs/tds/bin/Debug/net48/tds.exe 14330 Data >Data/tds.log 2>&1 &
  echo $! > Data/tds.pid
  sleep 1
fi
export MONO_IOMAP=all
exec mono "$out/part.exe" "$@"
