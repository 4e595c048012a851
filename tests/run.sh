#!/usr/bin/env bash
# Builds the solution, starts the SQL Server stand-in on the sample's seed, runs every xunit test
# under Xvfb and Mono, and prints "N passed, N failed" as its last line.
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
out=$(mktemp -d)
if ! dotnet build T1DocWriter.sln -nologo -v q >"$out/build.log" 2>&1; then
    grep -E "error" "$out/build.log" | sort -u | head -40
    echo "0 passed, 1 failed"; exit 1
fi
bash stubs/SqlServer/sqlserver.sh start tests/data/sqlserver-seed.sql || { echo "0 passed, 1 failed"; exit 1; }
trap 'bash stubs/SqlServer/sqlserver.sh stop' EXIT
runner=${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net452/xunit.console.exe
xvfb-run -a mono "$runner" tests/T1DocWriterLib.Tests/bin/Debug/net48/T1DocWriterLib.Tests.dll \
    tests/T1DocWriter.Tests/bin/Debug/net48/T1DocWriter.Tests.dll -parallel none -noshadow 2>&1 | tee "$out/tests.log"
total=0; bad=0
while read -r t e f; do total=$((total + t)); bad=$((bad + e + f)); done < <(
    sed -nE 's/.*Total: +([0-9]+), Errors: +([0-9]+), Failed: +([0-9]+).*/\1 \2 \3/p' "$out/tests.log" | grep -v "^$")
grep -q "TEST EXECUTION SUMMARY" "$out/tests.log" || bad=$((bad + 1))
echo "$((total - bad)) passed, $bad failed"
[ "$bad" -eq 0 ]
