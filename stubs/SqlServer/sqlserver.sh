#!/usr/bin/env bash
# Stands in for SQL Server: `sqlserver.sh start SEED` builds and starts the TDS stand-in in the background
# on 127.0.0.1:${T1_SQL_PORT:-1433} and waits until it listens; `sqlserver.sh stop` stops it.
dir=$(cd "$(dirname "$0")" && pwd)
port=${T1_SQL_PORT:-1433}
run=${TMPDIR:-/tmp}/t1sql-$port
case "$1" in
start)
    seed=$(realpath "${2:?seed file}") || exit 1
    dotnet build "$dir/SqlServer.csproj" -c Release -nologo -v q >"$run.log" 2>&1 || { cat "$run.log"; exit 1; }
    T1_SQL_PORT=$port nohup dotnet "$dir/bin/Release/net10.0/SqlServer.Stub.dll" "$seed" >"$run.log" 2>&1 &
    echo $! >"$run.pid"
    for _ in $(seq 150); do
        (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null && exit 0
        kill -0 "$(cat "$run.pid")" 2>/dev/null || break
        sleep 0.2
    done
    cat "$run.log"; exit 1 ;;
stop)
    [ -f "$run.pid" ] && kill "$(cat "$run.pid")" 2>/dev/null; rm -f "$run.pid" ;;
*)
    echo "usage: $0 start SEED | stop"; exit 2 ;;
esac
