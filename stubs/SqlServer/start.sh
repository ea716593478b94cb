#!/usr/bin/env bash
# Stand-in for SQL Server: starts PostgreSQL and the SQL Server stand-in (127.0.0.1,1433) for the
# programs run by hand and for .ci/run. Creates the bdsiag database with database/create.sh when it
# is missing. Usage: bash stubs/SqlServer/start.sh   (SQLSTANDIN_PORT: another port;
# log in ${SQLSTANDIN_LOG:-/tmp/sqlstandin.log}, process id in /tmp/sqlstandin.pid)
set -euo pipefail
here="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
root="$(cd "$here/../.." && pwd)"
port="${SQLSTANDIN_PORT:-1433}"

command -v pg_ctlcluster >/dev/null || { apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq postgresql >/dev/null; }
# The stand-in and database/create.sh log in as postgres on 127.0.0.1 without a password.
hba=/etc/postgresql/15/main/pg_hba.conf
grep -Eq '^host\s+all\s+postgres\s+127\.0\.0\.1/32\s+trust' "$hba" || sed -i '1i host all postgres 127.0.0.1/32 trust' "$hba"
pg_ctlcluster 15 main start >/dev/null 2>&1 || pg_ctlcluster 15 main reload
until pg_isready -q -h 127.0.0.1 -p 5432; do sleep 0.5; done
psql -X -h 127.0.0.1 -U postgres -d postgres -Atc "SELECT 1 FROM pg_database WHERE datname = 'bdsiag'" | grep -q 1 \
  || bash "$root/database/create.sh" >/dev/null

dotnet build "$here/SqlServerStandIn.csproj" -c Release -nologo -v q >/dev/null
# A unit's server keeps Mexico City time (its sessions' clock, see PgBridge).
TZ=America/Mexico_City nohup dotnet "$here/bin/Release/SqlServerStandIn.dll" "$port" >"${SQLSTANDIN_LOG:-/tmp/sqlstandin.log}" 2>&1 &
echo $! >/tmp/sqlstandin.pid
for _ in $(seq 1 60); do
  if (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null; then echo "SQL Server stand-in on 127.0.0.1,$port"; exit 0; fi
  sleep 0.5
done
echo "SQL Server stand-in did not start; see ${SQLSTANDIN_LOG:-/tmp/sqlstandin.log}" >&2
exit 1
