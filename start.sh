#!/usr/bin/env bash
# Starts Document Creator from the repository root: builds it, starts the SQL Server stand-in on the
# sample's seed, runs the program under Mono (under Xvfb when there is no display), then stops the
# stand-in.
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build T1DocWriter/T1DocWriter.vbproj -nologo -v q || exit 1
bash stubs/SqlServer/sqlserver.sh start tests/data/sqlserver-seed.sql || exit 1
trap 'bash stubs/SqlServer/sqlserver.sh stop' EXIT
exe=T1DocWriter/bin/Debug/net48/T1DocWriter.exe
if [ -n "${DISPLAY:-}" ]; then mono "$exe"; else xvfb-run -a mono "$exe"; fi
