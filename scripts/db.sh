#!/usr/bin/env bash
# Starts PostgreSQL, creates the emr role and database when they are missing, and loads the schema.
set -e
cd "$(dirname "$0")/.."
service postgresql start >/dev/null
sql() { su postgres -c "psql -qtAc \"$1\""; }
[ "$(sql "SELECT 1 FROM pg_roles WHERE rolname = 'emr'")" = 1 ] || sql "CREATE ROLE emr LOGIN PASSWORD 'emr'"
[ "$(sql "SELECT 1 FROM pg_database WHERE datname = 'emr'")" = 1 ] || sql "CREATE DATABASE emr OWNER emr"
PGPASSWORD=emr PGOPTIONS="-c client_min_messages=warning" psql -h 127.0.0.1 -U emr -d emr -q -v ON_ERROR_STOP=1 -f src/schema.sql
