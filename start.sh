#!/usr/bin/env bash
# Builds and starts the Infinity II program (in Xvfb where there is no display).
set -e
cd "$(dirname "$0")"
dotnet build 002_InfinityII/src/InfinityII.vbproj -nologo -v q
export MONO_IOMAP=all
if [ -z "$DISPLAY" ]; then
    exec xvfb-run -a -s "-screen 0 1280x1024x24" mono 002_InfinityII/src/bin/Debug/net48/InfinityII.exe
fi
exec mono 002_InfinityII/src/bin/Debug/net48/InfinityII.exe
