#!/bin/bash
# Stand-in for the host's SQL Server: a throwaway PostgreSQL 15 cluster on 127.0.0.1.
#   db.sh start               initialise (if absent) and start the cluster
#   db.sh stop                stop it
#   db.sh create NAME [sample] (re)create database NAME from the schema files
# Settings: GARLAREN_DB_PORT (default 54329), GARLAREN_DB_DATA (default /tmp/garlaren-pg).
set -e
PORT="${GARLAREN_DB_PORT:-54329}"
DATA="${GARLAREN_DB_DATA:-/tmp/garlaren-pg}"
BIN=/usr/lib/postgresql/15/bin
REPO="$(cd "$(dirname "${BASH_SOURCE[0]}")/../.." && pwd)"
cd /tmp   # the postgres user must be able to enter the working folder

# The cluster belongs to the postgres user; as root the tools run as that user.
as_pg() { if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"; else "$@"; fi; }
sql() { PGOPTIONS="-c client_min_messages=warning" psql -v ON_ERROR_STOP=1 -q -h 127.0.0.1 -p "$PORT" -U postgres "$@"; }

case "$1" in
start)
    if [ ! -f "$DATA/PG_VERSION" ]; then
        mkdir -p "$DATA"
        [ "$(id -u)" = 0 ] && chown postgres: "$DATA"
        as_pg "$BIN/initdb" --auth=trust -U postgres -E UTF8 --locale=C.UTF-8 --locale-provider=icu --icu-locale=de-DE -D "$DATA" >/dev/null
    fi
    if ! as_pg "$BIN/pg_ctl" -D "$DATA" status >/dev/null 2>&1; then
        as_pg "$BIN/pg_ctl" -D "$DATA" -l "$DATA/server.log" -w \
            -o "-p $PORT -k $DATA -c listen_addresses=127.0.0.1" start >/dev/null
    fi
    echo "PostgreSQL running on 127.0.0.1:$PORT"
    ;;
stop)
    as_pg "$BIN/pg_ctl" -D "$DATA" -m fast stop >/dev/null
    ;;
create)
    NAME="${2:?database name missing}"
    sql -d postgres -c "drop database if exists \"$NAME\" with (force)" -c "create database \"$NAME\""
    # Dates typed by German users are day-first.
    sql -d postgres -c "alter database \"$NAME\" set datestyle = 'ISO, DMY'"
    FILES=("$REPO/stubs/db/tsql.sql" "$REPO/stubs/db/host.sql" "$REPO"/stubs/db/host_*.sql "$REPO/src/Database/schlm.sql")
    [ "$3" = sample ] && FILES+=("$REPO/stubs/db/sample.sql")
    for f in "${FILES[@]}"; do
        if [ -f "$f" ]; then sql -d "$NAME" -f "$f"; fi
    done
    ;;
*)
    echo "usage: $0 start | stop | create NAME [sample]" >&2
    exit 2
    ;;
esac
