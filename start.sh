#!/usr/bin/env bash
# Starts dotnet term with the board stand-in (stubs/) on a virtual serial line at /dev/ttyUSB9,
# and ends the stand-ins when the program exits.
set -e
here=$(cd "$(dirname "$0")" && pwd)
gcc -shared -fPIC -o "$here/stubs/modemshim.so" "$here/stubs/modemshim.c" -ldl
dotnet build -v q "$here/src/dotnetterm.vbproj"
dotnet build -v q "$here/stubs/Board/Board.vbproj"
export LD_PRELOAD="$here/stubs/modemshim.so"
socat pty,raw,echo=0,link=/dev/ttyUSB9 pty,raw,echo=0,link=/tmp/board &
line=$!
trap 'kill $line $board 2>/dev/null' EXIT
until [ -e /dev/ttyUSB9 ] && [ -e /tmp/board ]; do sleep 0.1; done
mono "$here/stubs/Board/bin/Debug/net48/Board.exe" /tmp/board "STP100 V2.3" &
board=$!
mono "$here/src/bin/Debug/net48/dotnetterm.exe"
