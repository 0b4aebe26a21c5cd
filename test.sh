#!/usr/bin/env bash
# Builds the SQL Server stand-in and the tests, then runs the tests under Xvfb with Mono.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build stubs/SqlServerStandIn -v q
dotnet build tests/AsignaGruposCursoBasico.Tests -v q
xvfb-run -a mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
    tests/AsignaGruposCursoBasico.Tests/bin/Debug/net48/AsignaGruposCursoBasico.Tests.dll -noappdomain
