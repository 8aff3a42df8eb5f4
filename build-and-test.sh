#!/usr/bin/env bash
# Builds the solution, starts Xvfb and the SQL Server stand-in on a free port with a fresh data folder,
# runs every test assembly under tests/ with xunit.runner.console under mono, stops what it started and
# ends with the line "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")"
root=$(pwd)
export MONO_IOMAP=all

dotnet build Pelvanix.sln -nologo -v q -clp:ErrorsOnly || { echo "build failed"; echo "0 passed, 1 failed"; exit 1; }

work=$(mktemp -d)
pids=()
cleanup() {
    for p in "${pids[@]}"; do kill "$p" 2>/dev/null; done
    wait 2>/dev/null
    rm -rf "$work"
}
trap cleanup EXIT

freeport() { python3 -c 'import socket; s=socket.socket(); s.bind(("127.0.0.1",0)); print(s.getsockname()[1]); s.close()'; }

# A display of our own for the forms the tests create.
for n in $(seq 90 120); do
    [ -e /tmp/.X11-unix/X$n ] || [ -e /tmp/.X$n-lock ] || { disp=$n; break; }
done
Xvfb ":$disp" -screen 0 1280x1024x24 -nolisten tcp >/dev/null 2>&1 &
pids+=($!)
export DISPLAY=":$disp"

# The SQL Server stand-in, when it is part of the build.
sqlserver=$(ls stubs/SqlServer/bin/Debug/net*/SqlServer.dll 2>/dev/null | head -1)
if [ -n "$sqlserver" ]; then
    export SQLSERVER_PORT=$(freeport)
    mkdir -p "$work/data"
    dotnet "$sqlserver" "$SQLSERVER_PORT" "$work/data" >"$work/sqlserver.log" 2>&1 &
    pids+=($!)
    for i in $(seq 1 100); do
        grep -q "listening" "$work/sqlserver.log" 2>/dev/null && break
        sleep 0.2
    done
fi
sleep 1

xunit="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
passed=0; failed=0; status=0
for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
    [ -e "$dll" ] || continue
    name=$(basename "$dll" .dll)
    xml="$work/$name.xml"
    (cd "$(dirname "$dll")" && timeout 1200 mono "$xunit" "$root/$dll" -parallel none -noshadow -xml "$xml") || status=1
    counts=$(grep -o 'total="[0-9]*" passed="[0-9]*" failed="[0-9]*"' "$xml" 2>/dev/null | head -1)
    if [ -n "$counts" ]; then
        p=$(echo "$counts" | sed -E 's/.*passed="([0-9]+)".*/\1/')
        f=$(echo "$counts" | sed -E 's/.*failed="([0-9]+)".*/\1/')
        passed=$((passed + p)); failed=$((failed + f))
    else
        echo "$name: no results (the runner ended abnormally)"
        failed=$((failed + 1)); status=1
    fi
done
echo "$passed passed, $failed failed"
exit $status
