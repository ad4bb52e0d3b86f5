#!/usr/bin/env bash
# Builds and tests the urine microscopy result screen against a PostgreSQL of its own on 127.0.0.1.
# Usage: ./run.sh test
set -euo pipefail
cd "$(dirname "$0")"
PGBIN=/usr/lib/postgresql/15/bin PGDATA=/tmp/urinelab-pg PGPORT=54329
export PGOPTIONS="-c client_min_messages=warning"

db() { # starts PostgreSQL on 127.0.0.1:$PGPORT, making its data folder the first time
  if [ ! -d $PGDATA ]; then
    mkdir -p $PGDATA && chown postgres $PGDATA
    su postgres -c "$PGBIN/initdb -A trust -D $PGDATA" >/dev/null
  fi
  su postgres -c "$PGBIN/pg_ctl -D $PGDATA status" >/dev/null ||
    su postgres -c "$PGBIN/pg_ctl -D $PGDATA -w -l $PGDATA/log -o '-p $PGPORT -k /tmp -c listen_addresses=127.0.0.1' start" >/dev/null
}
sql() { psql -h 127.0.0.1 -p $PGPORT -U postgres -v ON_ERROR_STOP=1 -q "$@"; }
newdb() { sql -c "DROP DATABASE IF EXISTS $1" -c "CREATE DATABASE $1" && sql -d $1 -f src/schema.sql; }

case "${1:-}" in
  test) db; newdb urinelab_test; dotnet test tests/Tests.vbproj ;;
  *) echo "usage: $0 test"; exit 2 ;;
esac
