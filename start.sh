#!/usr/bin/env bash
# Builds the site and the SQL Server stand-in, then serves the site at http://127.0.0.1:8080/ until
# stopped (Ctrl-C). The stand-in keeps its SQLite files in $DATA_DIR (default: .data/ here, not in git).
set -e
cd "$(dirname "$0")"
data=${DATA_DIR:-$PWD/.data}
mkdir -p "$data"
dotnet build src/App.vbproj
dotnet build stubs/SqlServer.vbproj -o stubs/bin/out
trap 'trap - EXIT; kill $(jobs -p) 2>/dev/null' EXIT
trap 'exit 0' INT TERM
dotnet stubs/bin/out/SqlServer.dll 1433 "$data" src/App_Data &
fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:9000 &
nginx -p "$PWD" -c nginx.conf &
wait
