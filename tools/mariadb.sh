#!/bin/bash
# Starts the project's MariaDB on 127.0.0.1:3316, in its own data folder, unless one answers
# there already, and loads src/db/schema.sql (every statement is IF NOT EXISTS).
set -e
ROOT="$(cd "$(dirname "$0")/.." && pwd)"
PORT=3316
DATA="${GALNEVEX_DB_DIR:-/tmp/galnevex-mariadb}"
ping() { mariadb-admin -h127.0.0.1 -P$PORT -uroot ping >/dev/null 2>&1; }
if ! ping; then
  if [ ! -d "$DATA/mysql" ]; then
    mkdir -p "$DATA"
    mariadb-install-db --user=root --datadir="$DATA" --auth-root-authentication-method=normal \
      --lower-case-table-names=1 >"$DATA.install.log" 2>&1
  fi
  setsid mariadbd --user=root --datadir="$DATA" --port=$PORT --bind-address=127.0.0.1 \
    --socket="$DATA/mysqld.sock" --pid-file="$DATA/mysqld.pid" --lower-case-table-names=1 \
    >"$DATA.log" 2>&1 < /dev/null &
  for _ in $(seq 60); do ping && break; sleep 1; done
  ping || { cat "$DATA.log"; exit 1; }
fi
mariadb -h127.0.0.1 -P$PORT -uroot < "$ROOT/src/db/schema.sql"
