#!/usr/bin/env bash
# Creates the database anew (role and database quavovik unless named) and loads db/ into it.
# Runs as root on the machine's PostgreSQL. Usage: db/create.sh [database]
set -euo pipefail
db=${1:-quavovik}
here=$(cd "$(dirname "$0")" && pwd)
pg() { runuser -u postgres -- psql -v ON_ERROR_STOP=1 -q "$@"; }
pg -c "do \$\$ begin if not exists (select from pg_roles where rolname = 'quavovik') then create role quavovik login password 'quavovik'; end if; end \$\$"
pg -c "drop database if exists $db with (force)" -c "create database $db owner quavovik encoding 'UTF8' template template0"
cat <(echo "set role quavovik;") "$here/schema.sql" "$here/data.sql" | pg -d "$db" >/dev/null
