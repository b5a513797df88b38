#!/bin/bash
# Stand-in for SQL Server, for running BeautyParlor here: starts a private MariaDB instance and the
# small TDS server in this folder, which hands each statement on to that MariaDB.
# Idempotent: what already runs is left running. Installs nothing (needs mariadb-server, dotnet).
# Env: BP_DATA (default <repo>/.data), BP_TDS_PORT (default 14330).
set -euo pipefail
HERE="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
REPO="$(cd "$HERE/../.." && pwd)"
DATA="${BP_DATA:-$REPO/.data}"
PORT="${BP_TDS_PORT:-14330}"
DB="$DATA/mariadb"
SOCK="$DATA/mariadb.sock"
LOG="$DATA/sqlserver.log"
PIDF="$DATA/sqlserver.pid"
ME="$(id -un)"
mkdir -p "$DATA"

# MariaDB options: names folded to lower case (SQL Server names are case-insensitive), utf8mb4,
# backslash an ordinary character, strict like SQL Server.
OPTS=(--no-defaults --datadir="$DB" --socket="$SOCK" --skip-networking --user="$ME"
      --lower-case-table-names=1 --character-set-server=utf8mb4 --collation-server=utf8mb4_general_ci
      --sql-mode=STRICT_TRANS_TABLES,ONLY_FULL_GROUP_BY,ERROR_FOR_DIVISION_BY_ZERO,NO_ENGINE_SUBSTITUTION,NO_BACKSLASH_ESCAPES)

ping_db() { mariadb-admin --no-defaults --socket="$SOCK" -uroot ping >/dev/null 2>&1; }

if [ ! -d "$DB/mysql" ]; then
  echo "start.sh: initializing MariaDB in $DB"
  mariadb-install-db "${OPTS[@]}" --auth-root-authentication-method=normal --skip-test-db >"$DATA/mariadb-install.log" 2>&1 \
    || { cat "$DATA/mariadb-install.log"; exit 1; }
fi

if ! ping_db; then
  setsid nohup mariadbd "${OPTS[@]}" --pid-file="$DATA/mariadb.pid" --log-error="$DATA/mariadb.err" \
    </dev/null >/dev/null 2>&1 &
  for _ in $(seq 1 60); do ping_db && break; sleep 0.5; done
  ping_db || { echo "start.sh: MariaDB did not start, see $DATA/mariadb.err"; tail -20 "$DATA/mariadb.err"; exit 1; }
fi

listening() { (exec 3<>"/dev/tcp/127.0.0.1/$PORT") 2>/dev/null; }

if ! listening; then
  dotnet build "$HERE/SqlServer.vbproj" -c Release --nologo -v q --artifacts-path "$DATA/sqlserver-build" >"$DATA/sqlserver-build.log" 2>&1 \
    || { tail -30 "$DATA/sqlserver-build.log"; exit 1; }
  DLL="$DATA/sqlserver-build/bin/SqlServer/release/SqlServer.dll"
  setsid nohup dotnet "$DLL" --port "$PORT" --socket "$SOCK" </dev/null >>"$LOG" 2>&1 &
  echo $! >"$PIDF"
  for _ in $(seq 1 60); do listening && break; sleep 0.5; done
  listening || { echo "start.sh: the SQL Server stand-in did not start, see $LOG"; tail -20 "$LOG"; exit 1; }
fi
echo "start.sh: SQL Server stand-in on 127.0.0.1:$PORT (instance SQLEXPRESS via UDP 1434), MariaDB at $SOCK"
