#!/usr/bin/env bash
# Installs what the build, the example and the tests need (Mono, Xvfb, xdotool, PostgreSQL, python3-xlwt),
# starts PostgreSQL, creates the role and database that example/App.config names, and loads
# src/schema.sql. Safe to run twice.
set -euo pipefail
cd "$(dirname "$0")"
missing=""
for p in mono-complete xvfb xdotool postgresql python3-xlwt; do dpkg -s "$p" >/dev/null 2>&1 || missing="$missing $p"; done
if [ -n "$missing" ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $missing >/dev/null
fi
[ -n "$(pg_lsclusters -h)" ] || pg_createcluster "$(ls /usr/lib/postgresql | sort -n | tail -n 1)" main
read -r ver cluster status datadir < <(pg_lsclusters -h | head -n 1 | awk '{print $1, $2, $4, $6}')
if [ "$status" != online ]; then
  # A machine started from a saved state may keep the lock files of a server that no longer runs.
  rm -f "$datadir/postmaster.pid" /var/run/postgresql/.s.PGSQL.*.lock
  [ -d "$datadir" ] || { pg_dropcluster "$ver" "$cluster"; pg_createcluster "$ver" "$cluster"; }
  pg_ctlcluster "$ver" "$cluster" start || { tail -n 20 "/var/log/postgresql/postgresql-$ver-$cluster.log"; exit 1; }
fi
for _ in $(seq 30); do pg_isready -q && break; sleep 1; done
setting() { grep -o 'connectionString="[^"]*"' example/App.config | grep -oP "(?<=$1=)[^;\"]*"; }
db=$(setting Database); user=$(setting Username); pass=$(setting Password)
psql_admin() { runuser -u postgres -- psql -v ON_ERROR_STOP=1 -qtAc "$1"; }
[ "$(psql_admin "SELECT 1 FROM pg_roles WHERE rolname = '$user'")" = 1 ] || psql_admin "CREATE ROLE $user LOGIN PASSWORD '$pass'"
[ "$(psql_admin "SELECT 1 FROM pg_database WHERE datname = '$db'")" = 1 ] || psql_admin "CREATE DATABASE $db OWNER $user"
psql_admin "ALTER ROLE $user SET search_path = dbo, public"
PGOPTIONS="-c client_min_messages=warning" PGPASSWORD=$pass psql -h localhost -U "$user" -d "$db" -v ON_ERROR_STOP=1 -q -f src/schema.sql
