#!/usr/bin/env bash
# Starts the local PostgreSQL and creates the "faturacao" user and database with the schema and the demo school.
set -euo pipefail
cd "$(dirname "$0")"
pg_ctlcluster 15 main start 2>/dev/null || true
for i in $(seq 1 30); do pg_isready -q && break; sleep 1; done
su postgres -c "psql -qtAc \"SELECT 1 FROM pg_roles WHERE rolname='faturacao'\"" | grep -q 1 || \
  su postgres -c "psql -qc \"CREATE ROLE faturacao LOGIN SUPERUSER PASSWORD 'faturacao'\""
# --novo: recreates the database from scratch (tests and CI always start from the same data)
if [ "${1:-}" = "--novo" ]; then
  su postgres -c "psql -qc 'DROP DATABASE IF EXISTS faturacao WITH (FORCE)'"
fi
su postgres -c "psql -qtAc \"SELECT 1 FROM pg_database WHERE datname='faturacao'\"" | grep -q 1 || \
  su postgres -c "psql -qc 'CREATE DATABASE faturacao OWNER faturacao'"
export PGPASSWORD=faturacao PGOPTIONS="--client-min-messages=warning"
psql -q -h 127.0.0.1 -U faturacao -d faturacao -v ON_ERROR_STOP=1 -f ../../Faturacao/Database/schema.sql >/dev/null
psql -q -h 127.0.0.1 -U faturacao -d faturacao -v ON_ERROR_STOP=1 -f escola.sql >/dev/null
