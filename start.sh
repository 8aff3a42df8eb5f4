#!/usr/bin/env bash
# Starts the stand-ins from stubs/ (SQL Server on 14330, mail service on 14380) and then the client under mono.
# With the licensing stand-in the client ends at its licence check: that is its expected behaviour.
set -uo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build Pelvanix.sln -nologo -v q -clp:ErrorsOnly || exit 1
data="${PELVANIX_DATA:-$HOME/.pelvanix}"
mkdir -p "$data/sql" "$data/outbox"
pids=()
trap 'for p in "${pids[@]}"; do kill "$p" 2>/dev/null; done' EXIT

sqlserver=$(ls stubs/SqlServer/bin/Debug/net*/SqlServer.dll 2>/dev/null | head -1)
[ -n "$sqlserver" ] && { dotnet "$sqlserver" 14330 "$data/sql" & pids+=($!); }
mail=$(ls stubs/MailService/bin/Debug/net*/MailService.dll 2>/dev/null | head -1)
[ -n "$mail" ] && { dotnet "$mail" 14380 "$data/outbox" & pids+=($!); }

if [ -z "${DISPLAY:-}" ]; then
    Xvfb :89 -screen 0 1280x1024x24 -nolisten tcp >/dev/null 2>&1 & pids+=($!)
    export DISPLAY=:89
fi
sleep 2
client=003_PelvanixConceptClient/src/bin/Debug/net48/PelvanixConceptClient.exe
[ -e "$client" ] || { echo "the client is not built yet"; exit 1; }
(cd "$(dirname "$client")" && mono PelvanixConceptClient.exe)
