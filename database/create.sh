#!/usr/bin/env bash
# Creates the BDSIAG database on the local PostgreSQL from the files in this folder.
# Usage: bash database/create.sh [dbname]      (default: bdsiag)
# Drops the database if it exists, creates it again and runs every database/*.sql in
# file-name order (00_tables.sql, 01_data.sql, 1x_<area>.sql ...), stopping at the first error.
# Server: 127.0.0.1:5432, user postgres (trust); PGHOST/PGPORT/PGUSER override them.
set -euo pipefail

db="${1:-bdsiag}"
dir="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
export PGHOST="${PGHOST:-127.0.0.1}" PGPORT="${PGPORT:-5432}" PGUSER="${PGUSER:-postgres}"
export PGOPTIONS="${PGOPTIONS:-} -c client_min_messages=warning"

psql -X -q -v ON_ERROR_STOP=1 -d postgres -c "DROP DATABASE IF EXISTS \"$db\" WITH (FORCE)"
psql -X -q -v ON_ERROR_STOP=1 -d postgres -c "CREATE DATABASE \"$db\" ENCODING 'UTF8' TEMPLATE template0"

for f in "$dir"/*.sql; do
  [ -e "$f" ] || continue
  echo "create.sh: $(basename "$f")"
  psql -X -q -v ON_ERROR_STOP=1 -d "$db" -f "$f"
done
echo "create.sh: database $db created"
