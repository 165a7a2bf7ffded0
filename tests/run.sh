#!/usr/bin/env bash
# Builds the library, the program and the tests, then runs the tests under mono (in Xvfb where
# there is no display).
set -e
here=$(cd "$(dirname "$0")" && pwd)
cd "$here"
if [ -z "$DISPLAY" ]; then
    exec xvfb-run -a -s "-screen 0 1280x1024x24" bash "$here/run.sh" "$@"
fi
dotnet build Tests.vbproj -nologo -v q
export MONO_IOMAP=all
mono ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe bin/Debug/net48/Tests.dll -parallel none "$@"
