#!/usr/bin/env bash
# Builds the program, the SQL Server stand-in and the tests, then runs the tests under Xvfb against
# the stand-in on fresh databases made from db/*.sql.
set -e
cd "$(dirname "$0")"
dotnet build -v q -nologo stubs/sqlserver/SqlServerStandIn.vbproj
. stubs/standin.sh
work=$(mktemp -d)
standin_start "$work"
trap 'kill $STANDIN_PID; rm -rf "$work"' EXIT
xvfb-run -a -s "-screen 0 1280x1024x24" dotnet test tests/AC073AC074VERIAKTARMA.Tests.vbproj | tee "$work/test.log"
status=${PIPESTATUS[0]}
sed -n 's/.*Failed: *\([0-9]*\), Passed: *\([0-9]*\).*/\2 passed, \1 failed/p' "$work/test.log"
exit "$status"
