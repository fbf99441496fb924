#!/usr/bin/env bash
# Starts the program on $DISPLAY against the SQL Server stand-in, on the sample databases in run/
# (laid out on the first start; remove run/ to start again from the samples).
set -e
cd "$(dirname "$0")"
dotnet build -v q -nologo src/AC073AC074VERIAKTARMA.vbproj
dotnet build -v q -nologo stubs/sqlserver/SqlServerStandIn.vbproj
. stubs/standin.sh
standin_start "$PWD/run" sample
trap 'kill $STANDIN_PID' EXIT
mono src/bin/Debug/net48/AC073AC074VERIAKTARMA.exe
