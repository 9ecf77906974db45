#!/usr/bin/env bash
# Starts QUAVOVIK with all it needs: PostgreSQL with the database (created on the first start),
# the SQL Server stand-in on 127.0.0.1:14330, then the program on Mono, under xvfb-run when no
# display is set.
set -euo pipefail
cd "$(dirname "$0")"
bash db/up.sh
trap 'kill "$(cat /tmp/quavovik-sqlserver-14330.pid)" 2>/dev/null || true' EXIT
dotnet build QUAVOVIK.slnx -nologo -v q -clp:ErrorsOnly
export MONO_IOMAP=all
exe=002_QUAVOVIK/src/bin/Debug/net48/QUAVOVIK.exe
if [ -n "${DISPLAY:-}" ]; then LANG=de_CH.UTF-8 mono "$exe"; else LANG=de_CH.UTF-8 xvfb-run -a -s "-screen 0 1280x1024x24" mono "$exe"; fi
