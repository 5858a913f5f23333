#!/usr/bin/env bash
# Starts the local PostgreSQL when it is not running, and creates the role ya0210, the database
# ya0210 (schema and sample data) and the empty test database ya0210_test when they are missing.
set -euo pipefail
cd "$(dirname "$0")"
if ! pg_lsclusters -h | grep -q online; then
  pg_ctlcluster "$(pg_lsclusters -h | awk 'NR==1{print $1}')" main start
fi
as_pg() { su postgres -c "$1"; }
if [ -z "$(as_pg "psql -tAc \"SELECT 1 FROM pg_roles WHERE rolname = 'ya0210'\"")" ]; then
  as_pg "psql -qc \"CREATE ROLE ya0210 LOGIN PASSWORD 'ya0210'\""
fi
for db in ya0210 ya0210_test; do
  if [ -z "$(as_pg "psql -tAc \"SELECT 1 FROM pg_database WHERE datname = '$db'\"")" ]; then
    as_pg "createdb -O ya0210 $db"
    if [ "$db" = ya0210 ]; then
      PGPASSWORD=ya0210 psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U ya0210 ya0210 -f schema.sql -f sample.sql
    fi
  fi
done
