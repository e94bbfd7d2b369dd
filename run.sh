#!/usr/bin/env bash
# ObbeTor under Mono, with PostgreSQL and the SQL Server stand-in (stubs/SqlServer) it needs.
#   ./run.sh            start the services when they are down, build and start ObbeTor.exe
#   ./run.sh services   only start the services (PostgreSQL, demo databases, stand-in)
#   ./run.sh test       build, reload the demo databases and run the tests
# Needs a display (DISPLAY; Xvfb where there is none), mono, the .NET SDK and PostgreSQL.
set -euo pipefail
cd "$(dirname "$0")"
export PGHOST=127.0.0.1 PGPORT=5432 PGUSER=obbetor PGPASSWORD=obbetor
export OBBETOR_TDS_PORT=14330 MONO_IOMAP=all

services() {
    if ! pg_isready -q; then
        pg_ctlcluster 15 main start
        until pg_isready -q; do sleep 1; done
    fi
    if ! psql -d postgres -c 'select 1' >/dev/null 2>&1; then
        runuser -u postgres -- env -u PGHOST -u PGPORT -u PGUSER -u PGPASSWORD psql -qc "create role obbetor login superuser password 'obbetor'"
    fi
    # Reloaded databases get new type ids: a stand-in that knew the old ones starts afresh.
    if [ "${1:-}" = --reset ] && [ -f /tmp/obbetor-sqlserver.pid ]; then
        kill "$(cat /tmp/obbetor-sqlserver.pid)" 2>/dev/null && sleep 1 || true
    fi
    db/load.sh "$@"
    if ! (exec 3<>/dev/tcp/127.0.0.1/$OBBETOR_TDS_PORT) 2>/dev/null; then
        dotnet build stubs/SqlServer -c Release -v q -nologo
        nohup dotnet stubs/SqlServer/bin/Release/net10.0/SqlServer.dll >/tmp/obbetor-sqlserver.log 2>&1 &
        echo $! >/tmp/obbetor-sqlserver.pid
        until (exec 3<>/dev/tcp/127.0.0.1/$OBBETOR_TDS_PORT) 2>/dev/null; do sleep 1; done
    fi
}

case "${1:-}" in
    services) services ;;
    test)
        services --reset
        dotnet build tests -v q -nologo
        mono tests/bin/Debug/net48/ObbeTor.Tests.exe "${@:2}" ;;
    *)
        services
        dotnet build src -v q -nologo
        mono src/bin/Debug/net48/ObbeTor.exe ;;
esac
