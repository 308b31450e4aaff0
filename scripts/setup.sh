#!/usr/bin/env bash
# Installs what the program and its tests need (Mono, Xvfb, openbox, PostgreSQL, the Tahoma font),
# starts PostgreSQL and creates the database from db/schema.sql and db/seed.sql. Safe to run again.
# Usage: setup.sh [database [fresh]]: the database (default gclient), dropped first with "fresh".
set -euo pipefail
cd "$(dirname "$0")/.."
need=()
command -v mono >/dev/null || need+=(mono-complete)
command -v xvfb-run >/dev/null || need+=(xvfb xauth)
ls /usr/lib/postgresql/*/bin/pg_ctl >/dev/null 2>&1 || need+=(postgresql)
command -v openbox >/dev/null || need+=(openbox)
[ -f /usr/share/wine/fonts/tahoma.ttf ] || need+=(fonts-wine fontconfig)
if [ ${#need[@]} -gt 0 ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null
fi
command -v dotnet >/dev/null || { echo "the .NET SDK is missing"; exit 1; }
# The designers' font: Wine's Tahoma, outside fontconfig's folders, linked into one of them.
if [ ! -e /usr/local/share/fonts/tahoma.ttf ]; then
  mkdir -p /usr/local/share/fonts
  ln -sf /usr/share/wine/fonts/tahoma.ttf /usr/share/wine/fonts/tahomabd.ttf /usr/local/share/fonts/
  fc-cache -f >/dev/null
fi
pgbin=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -n 1)
pgdata=/var/lib/gclient-pg
if ! su postgres -c "$pgbin/pg_isready -q -h 127.0.0.1 -p 5432" 2>/dev/null; then
  if [ ! -f "$pgdata/PG_VERSION" ]; then
    mkdir -p "$pgdata" && chown postgres "$pgdata"
    su postgres -c "$pgbin/initdb -D $pgdata -A trust -U postgres" >/dev/null
  fi
  su postgres -c "$pgbin/pg_ctl -D $pgdata -l $pgdata/server.log -o '-c listen_addresses=127.0.0.1 -p 5432' -w start" >/dev/null
fi
export PGOPTIONS="-c client_min_messages=warning"
psql() { command psql -h 127.0.0.1 -p 5432 -U postgres -v ON_ERROR_STOP=1 -q "$@"; }
psql -tc "SELECT 1 FROM pg_roles WHERE rolname='gclient'" | grep -q 1 || psql -c "CREATE ROLE gclient LOGIN PASSWORD 'gclient'"
db=${1:-gclient}
[ "${2:-}" = fresh ] && psql -c "DROP DATABASE IF EXISTS $db"
psql -tc "SELECT 1 FROM pg_database WHERE datname='$db'" | grep -q 1 || psql -c "CREATE DATABASE $db OWNER gclient"
export PGPASSWORD=gclient
for f in db/schema.sql db/seed.sql; do
  [ -f "$f" ] && command psql -h 127.0.0.1 -p 5432 -U gclient -d "$db" -v ON_ERROR_STOP=1 -q -f "$f" >/dev/null
done
echo "database $db ready"
