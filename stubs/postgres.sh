#!/usr/bin/env bash
# Stand-in for SQL Server: installs and starts PostgreSQL if needed, then makes database $1 from
# the DDL file $2, after sqlserver_catalog.sql has given it SQL Server's catalog views and
# functions. Connection settings come from PGHOST, PGPORT and PGUSER, with local defaults.
# Usage: stubs/postgres.sh DATABASE DDL_FILE
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
db=$1
ddl=$2
export PGHOST=${PGHOST:-localhost} PGPORT=${PGPORT:-5432} PGUSER=${PGUSER:-postgres}
if ! pg_isready -q 2>/dev/null; then
  bin=$(ls -d /usr/lib/postgresql/*/bin 2>/dev/null | tail -n 1 || true)
  if [ -z "$bin" ]; then
    apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq postgresql >/dev/null
    bin=$(ls -d /usr/lib/postgresql/*/bin | tail -n 1)
  fi
  data=${SPGEN_PGDATA:-/tmp/spgenerator-pgdata}
  if [ ! -s "$data/PG_VERSION" ]; then
    mkdir -p "$data" && chown postgres "$data"
    runuser -u postgres -- "$bin/initdb" -A trust -U "$PGUSER" -D "$data" >/dev/null
  fi
  runuser -u postgres -- "$bin/pg_ctl" -s -w -D "$data" -l "$data/server.log" \
    -o "-p $PGPORT -k /tmp -c listen_addresses=$PGHOST" start
fi
PGOPTIONS="-c client_min_messages=warning" psql -q -v ON_ERROR_STOP=1 -d postgres -c "DROP DATABASE IF EXISTS \"$db\"" -c "CREATE DATABASE \"$db\""
psql -q -v ON_ERROR_STOP=1 -d "$db" -f "$here/sqlserver_catalog.sql" -f "$ddl"
