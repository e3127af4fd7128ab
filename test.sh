#!/usr/bin/env bash
# Builds the site, the SQL Server stand-in and the tests, starts the site on test ports with a
# fresh database, runs the tests under Mono and stops the site.
set -uo pipefail
cd "$(dirname "$0")"
export SQL_PORT=${TEST_SQL_PORT:-14399} FCGI_PORT=${TEST_FCGI_PORT:-9099} WEB_PORT=${TEST_WEB_PORT:-8099}
export SQL_DB=$PWD/data/test.db SITE_URL=http://127.0.0.1:${TEST_WEB_PORT:-8099}/admin/
dotnet build tests/Tests.vbproj -nologo -v q || exit 1
[ build/sqlserver/SqlServer.dll -nt stubs/SqlServer/SqlServer.vb ] || dotnet build stubs/SqlServer -c Release -nologo -v q -o build/sqlserver || exit 1
mkdir -p data; rm -f "$SQL_DB"
SKIP_BUILD=1 setsid ./start.sh > data/test-site.log 2>&1 &
SITE=$!
for i in $(seq 150); do curl -sf -o /dev/null "${SITE_URL}login.aspx" && break; sleep 0.2; done
mono ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe tests/bin/Debug/net48/Tests.dll -noshadow "$@"
RC=$?
kill -- -$SITE 2>/dev/null; wait $SITE 2>/dev/null
exit $RC
