#!/bin/bash
# Starts the database stand-in: a PostgreSQL 15 cluster in $GARLAREN_PG (default /tmp/garlaren-pg), listening on
# 127.0.0.1:5433 only, with the database "garlaren" made from stubs/db/*.sql and the building-control database "i96x"
# from 01_compat.sql and stubs/db/i96x/*.sql, each when it does not exist yet.
set -e
DIR=${GARLAREN_PG:-/tmp/garlaren-pg}
BIN=/usr/lib/postgresql/15/bin
HERE=$(cd "$(dirname "$0")" && pwd)
as_pg() { if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"; else "$@"; fi; }
if ! as_pg $BIN/pg_ctl -D "$DIR/data" status >/dev/null 2>&1; then
  mkdir -p "$DIR"
  [ "$(id -u)" = 0 ] && chown postgres "$DIR"
  [ -f "$DIR/data/PG_VERSION" ] || as_pg $BIN/initdb -D "$DIR/data" -U postgres -A trust -E UTF8 --locale=C.UTF-8 >/dev/null
  as_pg $BIN/pg_ctl -D "$DIR/data" -l "$DIR/server.log" -w -o "-p 5433 -c listen_addresses=127.0.0.1 -k $DIR" start >/dev/null
fi
PSQL="psql -q -h 127.0.0.1 -p 5433 -U postgres -v ON_ERROR_STOP=1"
make_database() { # name, then its SQL files
  local name=$1; shift
  if [ -z "$($PSQL -tAc "select 1 from pg_database where datname = '$name'")" ]; then
    $PSQL -c "create database $name"
    cat "$@" | $PSQL -d "$name" >/dev/null
  fi
}
make_database garlaren "$HERE"/*.sql
make_database i96x "$HERE"/01_compat.sql "$HERE"/i96x/*.sql
echo "databases: 127.0.0.1:5433/garlaren and i96x ($DIR)"
