#!/usr/bin/env bash
# Starts the Infinity board stand-in: builds it and the modem-line shim, makes a pseudo-terminal
# pair with socat, and answers the board's commands on one end. The library opens the other end,
# INFINITY_PORT (default /dev/ttyUSB90, a name that Mono's port scan lists).
# Usage: stubs/board-start.sh [STATEFILE]   (default ~/.infinity-board-state.txt, first copied
# from stubs/board-state.txt). Prints the port name and the LD_PRELOAD that mono needs.
set -e
here=$(cd "$(dirname "$0")" && pwd)
state=${1:-$HOME/.infinity-board-state.txt}
port=${INFINITY_PORT:-/dev/ttyUSB90}
[ -f "$state" ] || cp "$here/board-state.txt" "$state"
mkdir -p "$here/bin"
gcc -shared -fPIC -o "$here/bin/modemlines.so" "$here/modemlines.c" -ldl
dotnet build "$here/InfinityStandIn/InfinityStandIn.vbproj" -nologo -v q -o "$here/bin/standin" >/dev/null
bash "$here/board-stop.sh"
socat pty,raw,echo=0,link="$port" pty,raw,echo=0,link="$here/bin/standin-pty" >"$here/bin/standin.log" 2>&1 & echo $! > "$here/bin/pids"
for i in $(seq 50); do [ -e "$here/bin/standin-pty" ] && [ -e "$port" ] && break; sleep 0.1; done
mono "$here/bin/standin/InfinityStandIn.exe" "$here/bin/standin-pty" "$state" >>"$here/bin/standin.log" 2>&1 & echo $! >> "$here/bin/pids"
echo "INFINITY_PORT=$port"
echo "LD_PRELOAD=$here/bin/modemlines.so"
