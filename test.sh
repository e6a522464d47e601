#!/usr/bin/env bash
# Builds everything and runs all tests under Mono and Xvfb, with the printer and a SQL Server
# stand-in of their own (port $SQLSTANDIN_TEST_PORT or 14330, databases in a new temporary folder)
# and the font stand-in stubs/fonts.conf. Names of test classes given as arguments run only those.
# The last line says "N passed, N failed".
set -u
cd "$(dirname "$0")" && root=$(pwd)
for project in dbTool/tests/dbTool.Tests.vbproj EldaRelForms/example/EldaRelFormsExample.csproj; do
    dotnet build "$project" -nologo -v q || { echo "0 passed, 1 failed"; exit 1; }
done
dotnet build stubs/SqlServerStandIn -c Release -nologo -v q || { echo "0 passed, 1 failed"; exit 1; }
. stubs/services.sh
export SQLSTANDIN_TEST_PORT=${SQLSTANDIN_TEST_PORT:-14330} SQLSTANDIN_TEST_DATA=$(mktemp -d) SQLSTANDIN_TEST_PASSWORD=dbTool-test-1
start_printer
start_sql_standin $SQLSTANDIN_TEST_PORT "$SQLSTANDIN_TEST_DATA" sa $SQLSTANDIN_TEST_PASSWORD || { echo "0 passed, 1 failed"; exit 1; }
export MONO_IOMAP=all FONTCONFIG_FILE="$root/stubs/fonts.conf"
log=$(mktemp)
# Mono now and then fails to open Xvfb's display at start; such a run is tried again.
for try in 1 2 3; do
    xvfb-run -a -s "-screen 0 1280x1024x24" mono "$root/dbTool/tests/bin/Debug/net48/dbTool.Tests.exe" "$@" 2>&1 | tee "$log"
    rc=${PIPESTATUS[0]}
    grep -q "Could not open display" "$log" || break
done
[ -z "$sql_standin_pid" ] || kill "$sql_standin_pid"
grep -Eq '^[0-9]+ passed, [0-9]+ failed$' "$log" || echo "0 passed, 1 failed"
exit $rc
