#!/bin/sh
# Starts PostgreSQL when it isn't running, then creates the role, the database and the table that
# App.config names when they are missing. Run as root.
set -e
pg_ctlcluster 15 main status >/dev/null 2>&1 || pg_ctlcluster 15 main start
sql() { runuser -u postgres -- psql -qtAc "$1"; }
[ "$(sql "select 1 from pg_roles where rolname = 'czk'")" = 1 ] || sql "create role czk login password 'czk'"
[ "$(sql "select 1 from pg_database where datname = 'czk'")" = 1 ] || runuser -u postgres -- createdb -O czk -E UTF8 -T template0 -l C.UTF-8 czk
PGPASSWORD=czk PGOPTIONS="-c client_min_messages=warning" psql -q -h localhost -U czk -d czk -f "$(dirname "$0")/schema.sql"
