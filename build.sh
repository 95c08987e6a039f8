#!/usr/bin/env bash
# Builds the program (src/), the grid stand-in (stubs/FarPoint), the tests and the SQL Server stand-in.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build tests/Peace.Tests.vbproj -nologo -v q -clp:ErrorsOnly
dotnet build stubs/SqlServer/SqlServer.vbproj -c Release -nologo -v q -clp:ErrorsOnly
