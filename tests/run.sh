#!/usr/bin/env bash
# Builds the library, the program and the tests, starts the board stand-in (stubs/board-start.sh)
# with a state file the tests rewrite, then runs the tests under mono (in Xvfb where there is no
# display).
set -e
here=$(cd "$(dirname "$0")" && pwd)
cd "$here"
if [ -z "$DISPLAY" ]; then
    exec xvfb-run -a -s "-screen 0 1280x1024x24" bash "$here/run.sh" "$@"
fi
dotnet build Tests.vbproj -nologo -v q
export INFINITY_STATE=$here/bin/board-state.txt
cp ../stubs/board-state.txt "$INFINITY_STATE"
eval "$(bash ../stubs/board-start.sh "$INFINITY_STATE" | sed 's/^/export /')"
trap 'bash ../stubs/board-stop.sh' EXIT
export MONO_IOMAP=all
mono ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe bin/Debug/net48/Tests.dll -parallel none "$@"
