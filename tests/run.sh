#!/usr/bin/env bash
# Builds Scanner, its tests and the SQL Server stand-in (stubs/SqlServer), starts the stand-in on a
# fresh database, runs the tests under Xvfb, then stops the stand-in.
set -eu
cd "$(dirname "$0")/.."
dotnet build stubs/SqlServer -nologo -v q
dotnet build tests -nologo -v q
dir=$(mktemp -d)
mono stubs/SqlServer/bin/Debug/net48/SqlServer.exe 1433 scanner 'Scanner#2026' "$dir/Scanner.db" src/Schema.sql &
server=$!
trap 'kill $server; rm -rf "$dir"' EXIT
for i in $(seq 100); do (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null && break; sleep 0.2; done
export MONO_IOMAP=all
xvfb-run -a mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/bin/Debug/net48/Tests.dll "$@"
