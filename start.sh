#!/usr/bin/env bash
# Builds Scanner and the SQL Server stand-in (stubs/SqlServer), starts the stand-in on Scanner.db
# (created from src/Schema.sql the first time, then kept), runs Scanner, then stops the stand-in.
set -eu
cd "$(dirname "$0")"
dotnet build stubs/SqlServer -nologo -v q
dotnet build src -nologo -v q
mono stubs/SqlServer/bin/Debug/net48/SqlServer.exe 1433 scanner 'Scanner#2026' Scanner.db src/Schema.sql &
server=$!
trap 'kill $server' EXIT
for i in $(seq 100); do (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null && break; sleep 0.2; done
MONO_IOMAP=all mono src/bin/Debug/net48/Scanner.exe
