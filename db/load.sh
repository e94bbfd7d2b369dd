#!/usr/bin/env bash
# Loads the two demo company databases into PostgreSQL: only those missing, or all with --reset.
# Connection: PGHOST/PGPORT/PGUSER/PGPASSWORD (default 127.0.0.1, 5432, obbetor, obbetor).
set -euo pipefail
cd "$(dirname "$0")"
export PGHOST=${PGHOST:-127.0.0.1} PGPORT=${PGPORT:-5432} PGUSER=${PGUSER:-obbetor} PGPASSWORD=${PGPASSWORD:-obbetor}
for db in rtdemo_a rtdemo_b; do
    if [ "${1:-}" = --reset ]; then psql -d postgres -qc "drop database if exists $db with (force)"; fi
    if [ -z "$(psql -d postgres -tAc "select 1 from pg_database where datname='$db'")" ]; then
        psql -d postgres -qc "create database $db"
        cat schema.sql demo.sql $db.sql | psql -d $db -q -v ON_ERROR_STOP=1 >/dev/null
        echo "loaded $db"
    fi
done
