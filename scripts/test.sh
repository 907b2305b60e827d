#!/usr/bin/env bash
# Builds the program, the framework stand-in and the tests, loads a fresh database into this
# checkout's own MariaDB (127.0.0.1:3310) and runs the tests under mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all DORDERO_NO_UI=1
scripts/db.sh start
scripts/db.sh load
dotnet build tests/DordeRo.Tests/DordeRo.Tests.vbproj -c Debug -nologo -v q
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
out=tests/DordeRo.Tests/bin/Debug/net48
# A server on another port (DB_PORT) is named in the settings file the program reads at start.
rm -f "$out/Database.SETTINGS"
[ -z "${DB_PORT:-}" ] || echo "Server=127.0.0.1;Port=$DB_PORT;Database=DordeRo;User ID=dordero;Password=dordero" > "$out/Database.SETTINGS"
timeout 1200 xvfb-run -a mono "$runner" "$out/DordeRo.Tests.dll" -parallel none -noshadow "$@"
