#!/usr/bin/env bash
# Builds Web01, starts it with the SQL Server stand-in on a fresh data folder, runs the tests, stops what it started.
set -euo pipefail
root=$(cd "$(dirname "$0")" && pwd)
cd "$root"
export SQLSERVER_DATA=$(mktemp -d)
export NTLM_USER_FILE="$root/stubs/SqlServer/ntlm_user"
export WEB01_URL="http://127.0.0.1:${WEB01_PORT:-8080}/"
log=$(mktemp)
./start.sh > "$log" 2>&1 &
site=$!
trap 'kill $site 2>/dev/null || true; wait $site 2>/dev/null || true; rm -rf "$SQLSERVER_DATA"' EXIT
for i in $(seq 1 300); do
    curl -s -o /dev/null "${WEB01_URL}test.aspx" && break
    kill -0 $site 2>/dev/null || { cat "$log"; exit 1; }
    sleep 1
done
dotnet test tests/Web01.Tests.vbproj -nologo "$@"
