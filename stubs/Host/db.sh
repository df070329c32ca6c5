#!/usr/bin/env bash
# Arranca o PostgreSQL local e cria o utilizador e a base de dados "faturacao" com o esquema e a escola de demonstração.
set -euo pipefail
cd "$(dirname "$0")"
pg_ctlcluster 15 main start 2>/dev/null || true
for i in $(seq 1 30); do pg_isready -q && break; sleep 1; done
su postgres -c "psql -qtAc \"SELECT 1 FROM pg_roles WHERE rolname='faturacao'\"" | grep -q 1 || \
  su postgres -c "psql -qc \"CREATE ROLE faturacao LOGIN SUPERUSER PASSWORD 'faturacao'\""
# --novo: recria a base de dados do zero (testes e CI partem sempre dos mesmos dados)
if [ "${1:-}" = "--novo" ]; then
  su postgres -c "psql -qc 'DROP DATABASE IF EXISTS faturacao WITH (FORCE)'"
fi
su postgres -c "psql -qtAc \"SELECT 1 FROM pg_database WHERE datname='faturacao'\"" | grep -q 1 || \
  su postgres -c "psql -qc 'CREATE DATABASE faturacao OWNER faturacao'"
export PGPASSWORD=faturacao PGOPTIONS="--client-min-messages=warning"
psql -q -h 127.0.0.1 -U faturacao -d faturacao -v ON_ERROR_STOP=1 -f ../../Faturacao/Database/schema.sql >/dev/null
psql -q -h 127.0.0.1 -U faturacao -d faturacao -v ON_ERROR_STOP=1 -f escola.sql >/dev/null
