#!/usr/bin/env bash
# Starts the program: builds if needed, starts MariaDB and the SQL Server stand-in, then runs DMSClient.exe under Mono
# on $DISPLAY (an Xvfb display :99 with openbox is started when there is none). Arguments (/SETUP, /DEBUG) go to the program.
set -euo pipefail
cd "$(dirname "$0")"
exe=DMSClient/src/bin/Debug/net48/DMSClient.exe
[ -f "$exe" ] || dotnet build DMS.slnx -nologo -v q
bash scripts/printer.sh
bash scripts/db.sh start
if [ -z "${DISPLAY:-}" ]; then
  export DISPLAY=:99
  # Mono raises a form's Activated event (the login fills its user list there) only under a window manager.
  pgrep -f "Xvfb :99" >/dev/null || { Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 & sleep 2; openbox >/dev/null 2>&1 & sleep 1; }
fi
MONO_IOMAP=all exec mono "$exe" "$@"
