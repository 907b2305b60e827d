#!/usr/bin/env bash
# Starts the program: this checkout's MariaDB (loaded from src/Database on first use), CUPS with
# the cups-pdf queue "PDF" (pages land in ~/PDF), then DordeRo under mono (under Xvfb when there
# is no display).
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
scripts/db.sh start
[ -f .run/loaded ] || { scripts/db.sh load; touch .run/loaded; }
pgrep -x cupsd >/dev/null || cupsd
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
dotnet build src/DordeRo.vbproj -c Debug -nologo -v q
exe=src/bin/Debug/net48/DordeRo.exe
if [ -n "${DISPLAY:-}" ]; then mono "$exe"; else xvfb-run -a -s "-screen 0 1280x1024x24" mono "$exe"; fi
