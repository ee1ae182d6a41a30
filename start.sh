#!/usr/bin/env bash
# Builds the program and starts it under Mono against the unit stand-in (stubs/unit) on a pty linked
# as COM1 in the folder where the program runs. LCU_UNIT=off starts no unit (no port); LCU_UNIT=N
# starts the unit at address N (default 1, the program's own).
set -e
top=$(cd "$(dirname "$0")" && pwd)
dotnet build -v q -nologo "$top/stubs/unit" >/dev/null
dotnet build -v q -nologo "$top/001_LCU2042NET/src" >/dev/null
cd "$top/001_LCU2042NET/src/bin/Debug/net48"
unit=${LCU_UNIT:-1}
if [ "$unit" != off ]; then
  rm -f COM1
  socat pty,raw,echo=0,link=COM1 EXEC:"mono $top/stubs/unit/bin/Debug/net48/LCU2042Unit.exe $unit" &
  socat_pid=$!
  trap 'kill $socat_pid 2>/dev/null' EXIT
  while [ ! -e COM1 ]; do sleep 0.1; done
fi
LD_PRELOAD=$PWD/libptyserial.so mono LCU2042NET.exe "$@"
