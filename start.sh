#!/usr/bin/env bash
# Builds and starts the Infinity II program with the board stand-in (stubs/board-start.sh),
# inside Xvfb when there is no display; the stand-in stops when the program ends.
set -e
cd "$(dirname "$0")"
dotnet build 002_InfinityII/src/InfinityII.vbproj -nologo -v q
eval "$(bash stubs/board-start.sh "$@" | sed 's/^/export /')"
trap 'bash stubs/board-stop.sh' EXIT
export MONO_IOMAP=all
mkdir -p "$HOME/Desktop"
program="mono 002_InfinityII/src/bin/Debug/net48/InfinityII.exe"
if [ -z "$DISPLAY" ]; then
    xvfb-run -a -s "-screen 0 1280x1024x24" $program
else
    $program
fi
