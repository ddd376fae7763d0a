#!/usr/bin/env bash
# Stand-in for the host's database server: installs and starts PostgreSQL where missing, and makes
# the database named as the first argument (default garlaren) with the host's and GarlaRen's tables.
# User and password: garlaren/garlaren on localhost.
set -euo pipefail
db=${1:-garlaren}
here=$(cd "$(dirname "$0")/.." && pwd)
if ! command -v pg_ctlcluster >/dev/null; then
    apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq postgresql >/dev/null
fi
cluster=$(pg_lsclusters -h | head -n 1)
pg_ctlcluster $(echo "$cluster" | cut -d' ' -f1,2) start 2>/dev/null || true
psql_admin() { su postgres -c "psql -v ON_ERROR_STOP=1 -q $*"; }
psql_admin "-tc \"select 1 from pg_roles where rolname='garlaren'\"" | grep -q 1 ||
    psql_admin "-c \"create role garlaren login password 'garlaren'\""
psql_admin "-tc \"select 1 from pg_database where datname='$db'\"" | grep -q 1 ||
    psql_admin "-c \"create database $db owner garlaren\""
for f in stubs/host.sql src/schema.sql; do
    PGPASSWORD=garlaren PGOPTIONS="-c client_min_messages=warning" psql -v ON_ERROR_STOP=1 -q -h localhost -U garlaren -d "$db" -f "$here/$f"
done
