#!/usr/bin/env bash
# Builds all parts and runs all tests: a fresh test database loaded from db/, the SQL Server
# stand-in on port 14331, then the xunit tests on Mono under Xvfb in the program's culture (de-CH). Ends
# non-zero when a test fails.
set -euo pipefail
cd "$(dirname "$0")/.."
export SQLSERVER_PORT=14331 MONO_IOMAP=all
export QUAVOVIK_CONNECTION="Data Source=127.0.0.1,$SQLSERVER_PORT;Initial Catalog=quavovik_test;User ID=quavovik;Password=quavovik"
pg_lsclusters -h | grep -q online || pg_ctlcluster "$(pg_lsclusters -h | awk '{print $1; exit}')" main start
bash db/create.sh quavovik_test
bash db/up.sh quavovik_test
trap 'kill "$(cat /tmp/quavovik-sqlserver-$SQLSERVER_PORT.pid)" 2>/dev/null || true' EXIT
dotnet build QUAVOVIK.slnx -nologo -v q -clp:ErrorsOnly
runner=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
mkdir -p tests/out
rc=0
LANG=de_CH.UTF-8 xvfb-run -a mono "$runner" tests/QUAVOVIK.Tests/bin/Debug/net48/QUAVOVIK.Tests.dll -noappdomain -xml tests/out/results.xml || rc=$?
python3 - <<'PY'
import xml.etree.ElementTree as E
a = E.parse("tests/out/results.xml").getroot().find("assembly")
print(f"{a.get('passed')} passed, {a.get('failed')} failed, {a.get('skipped')} skipped")
PY
exit $rc
