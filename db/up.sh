#!/usr/bin/env bash
# Starts PostgreSQL, creates and loads the database where it is missing (db/create.sh), then
# builds and starts the SQL Server stand-in for it on 127.0.0.1:${SQLSERVER_PORT:-14330} in the
# background, its pid in /tmp/quavovik-sqlserver-PORT.pid. Usage: db/up.sh [database]
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
db=${1:-quavovik}
port=${SQLSERVER_PORT:-14330}
pidfile=/tmp/quavovik-sqlserver-$port.pid
pg_lsclusters -h | grep -q online || pg_ctlcluster "$(pg_lsclusters -h | awk '{print $1; exit}')" main start
runuser -u postgres -- psql -Atc "select 1 from pg_database where datname = '$db'" | grep -q 1 || bash "$here/create.sh" "$db"
[ -f "$pidfile" ] && kill "$(cat "$pidfile")" 2>/dev/null && sleep 0.5 || true
dotnet build -nologo -v q -clp:ErrorsOnly "$here/../stubs/SqlServer/SqlServer.vbproj" -o "$here/../stubs/SqlServer/bin/out"
dotnet "$here/../stubs/SqlServer/bin/out/SqlServer.dll" "$port" \
  "Host=127.0.0.1;Username=quavovik;Password=quavovik;Database=$db;Include Error Detail=true" > "/tmp/quavovik-sqlserver-$port.log" 2>&1 &
echo $! > "$pidfile"
for i in $(seq 1 50); do (echo > "/dev/tcp/127.0.0.1/$port") 2>/dev/null && exit 0; sleep 0.2; done
echo "SQL Server stand-in did not start:" >&2; cat "/tmp/quavovik-sqlserver-$port.log" >&2; exit 1
