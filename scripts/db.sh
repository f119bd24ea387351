#!/bin/bash
# Start/stop/reload the database for the SQL Server stand-in:
#   MariaDB (own data folder, 127.0.0.1:3307 and its own socket, sql_mode MSSQL, case-insensitive names and collation)
#   with database DMSData loaded from database/*.sql, and the TDS server (stubs/SqlServer) on 127.0.0.1:1433.
# Usage: scripts/db.sh start|stop|reload   (reload: a fresh DMSData from database/*.sql, and the stand-in restarted)
set -e
ROOT="$(cd "$(dirname "$0")/.." && pwd)"
DATA="${DMS_DATA:-/tmp/dms-mariadb}"
SOCK="$DATA/mysqld.sock"
PORT="${DMS_DB_PORT:-3307}"
TDSPORT="${DMS_TDS_PORT:-1433}"
SRV="$ROOT/stubs/SqlServer/bin/Release/net10.0/SqlServer.dll"
SQLMODE="MSSQL,STRICT_TRANS_TABLES,NO_ENGINE_SUBSTITUTION,NO_BACKSLASH_ESCAPES"  # SQL Server takes a backslash in a string literally

wait_port() { for i in $(seq 1 60); do (exec 3<>/dev/tcp/127.0.0.1/$1) 2>/dev/null && return 0; sleep 0.5; done; echo "port $1 not answering" >&2; return 1; }
sql() { mariadb --socket="$SOCK" -uroot "$@"; }
MARIADBD="$(command -v mariadbd || echo /usr/sbin/mariadbd)"

load() {
  sql -e "DROP DATABASE IF EXISTS DMSData; CREATE DATABASE DMSData CHARACTER SET utf8mb4 COLLATE utf8mb4_unicode_ci;"
  for f in $(ls "$ROOT"/database/*.sql 2>/dev/null | LC_ALL=C sort); do
    echo "loading $(basename "$f")"; sql --force DMSData < "$f" || echo "errors loading $(basename "$f")" >&2
  done
}

start_db() {
  mkdir -p "$DATA"
  if [ ! -d "$DATA/db/mysql" ]; then
    mariadb-install-db --no-defaults --datadir="$DATA/db" --user=root --auth-root-authentication-method=socket >/dev/null
  fi
  if ! mariadb-admin --socket="$SOCK" -uroot ping >/dev/null 2>&1; then
    # optimizer-search-depth=0: the optimizer picks its own depth; the exhaustive default took seconds to plan the audit's joins of views.
    ("$MARIADBD" --no-defaults --datadir="$DATA/db" --socket="$SOCK" --port="$PORT" --bind-address=127.0.0.1 \
      --pid-file="$DATA/mariadb.pid" --log-error="$DATA/mariadb.err" --user=root \
      --lower-case-table-names=1 --sql-mode="$SQLMODE" \
      --character-set-server=utf8mb4 --collation-server=utf8mb4_unicode_ci \
      --skip-log-bin --log-bin-trust-function-creators=1 --optimizer-search-depth=0 </dev/null >/dev/null 2>&1 &)
    wait_port "$PORT"
    for i in $(seq 1 40); do mariadb-admin --socket="$SOCK" -uroot ping >/dev/null 2>&1 && break; sleep 0.5; done
  fi
  if [ -z "$(sql -N -e "SHOW DATABASES LIKE 'dmsdata'")" ]; then load; fi
  sql -e "DROP USER IF EXISTS ''@'localhost', ''@'$(hostname)';
          CREATE USER IF NOT EXISTS 'ProduceManager'@'%' IDENTIFIED BY 'YOUR_DB_PASSWORD';
          CREATE USER IF NOT EXISTS 'ProduceManager'@'localhost' IDENTIFIED BY 'YOUR_DB_PASSWORD';
          GRANT ALL ON DMSData.* TO 'ProduceManager'@'%'; GRANT ALL ON DMSData.* TO 'ProduceManager'@'localhost';"
}

start_tds() {
  if ! (exec 3<>/dev/tcp/127.0.0.1/$TDSPORT) 2>/dev/null; then
    dotnet build -c Release -nologo -v q "$ROOT/stubs/SqlServer/SqlServer.vbproj" >"$DATA/tds-build.log" 2>&1 || { cat "$DATA/tds-build.log" >&2; return 1; }
    (DMS_DB_PORT="$PORT" DMS_TDS_PORT="$TDSPORT" nohup dotnet "$SRV" </dev/null >"$DATA/tds.log" 2>&1 & echo $! >"$DATA/tds.pid")
    wait_port "$TDSPORT" || { tail -20 "$DATA/tds.log" >&2; return 1; }
  fi
}

stop_all() {
  [ -f "$DATA/tds.pid" ] && kill "$(cat "$DATA/tds.pid")" 2>/dev/null || true
  rm -f "$DATA/tds.pid"
  if mariadb-admin --socket="$SOCK" -uroot ping >/dev/null 2>&1; then mariadb-admin --socket="$SOCK" -uroot shutdown; fi
}

case "$1" in
  start) start_db; start_tds; echo "MariaDB on 127.0.0.1:$PORT, TDS stand-in on 127.0.0.1:$TDSPORT" ;;
  stop) stop_all ;;
  reload) [ -f "$DATA/tds.pid" ] && { kill "$(cat "$DATA/tds.pid")" 2>/dev/null || true; }; rm -f "$DATA/tds.pid"; sleep 1
          start_db; load; start_tds ;;
  *) echo "usage: $0 start|stop|reload"; exit 1 ;;
esac
