#!/bin/bash
# Starts the database stand-in, the building-control server's stand-in (stubs/I96X) and the host example with DMMain,
# and leaves them running. Without a display it starts Xvfb on :99 first. The program's working directory is run/:
# the jobs' input files go there.
set -e
ROOT=$(cd "$(dirname "$0")/../.." && pwd)
"$ROOT/stubs/db/start.sh"
dotnet build "$ROOT/stubs/Host/Host.vbproj" -v q -nologo
dotnet build "$ROOT/stubs/I96X/I96X.vbproj" -v q -nologo
if [ -z "$DISPLAY" ]; then
  export DISPLAY=:99
  pgrep -f "Xvfb :99" >/dev/null || (Xvfb :99 -screen 0 1400x1000x24 >/dev/null 2>&1 &)
  sleep 1
fi
mkdir -p "$ROOT/run" && cd "$ROOT/run"
pgrep -f "I96X.exe" >/dev/null || (nohup mono "$ROOT/stubs/I96X/bin/Debug/net48/I96X.exe" >i96x.log 2>&1 &)
export PATH="$ROOT/stubs/Host/bin/Debug/net48:$PATH"
nohup mono "$ROOT/stubs/Host/bin/Debug/net48/Host.exe" >host.log 2>&1 &
echo "host example started on DISPLAY=$DISPLAY in $ROOT/run (log: run/host.log, errors: $(dirname "$(mktemp -u)")/TORTERIO.log)"
