#!/usr/bin/env bash
# Builds everything, starts MariaDB with a freshly loaded database and the SQL Server stand-in, runs all tests under Xvfb and prints "tests: N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
dotnet build DMS.slnx -nologo -v q || exit 1
bash scripts/printer.sh
bash scripts/db.sh reload || exit 1
log=$(mktemp)
timeout 2400 xvfb-run -a -s "-screen 0 1280x1024x24" dotnet test DMS.slnx --no-build -nologo --blame-hang-timeout 10m 2>&1 | tee "$log"
rc=${PIPESTATUS[0]}
passed=$(grep -oE 'Passed: +[0-9]+' "$log" | awk '{s+=$2} END {print s+0}')
failed=$(grep -oE 'Failed: +[0-9]+' "$log" | awk '{s+=$2} END {print s+0}')
echo "tests: ${passed:-0} passed, ${failed:-0} failed"
[ "$rc" -eq 0 ] && [ "${failed:-0}" -eq 0 ] && [ "${passed:-0}" -gt 0 ]
