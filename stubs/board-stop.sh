#!/usr/bin/env bash
# Stops the Infinity board stand-in that stubs/board-start.sh started.
here=$(cd "$(dirname "$0")" && pwd)
[ -f "$here/bin/pids" ] && kill $(cat "$here/bin/pids") 2>/dev/null
rm -f "$here/bin/pids"
exit 0
