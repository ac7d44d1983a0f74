#!/bin/bash
# Starts the project's MariaDB on 127.0.0.1:3316 unless one answers there already, in a new data
# folder (the rows last while the server runs), and loads src/db/schema.sql.
set -e
ROOT="$(cd "$(dirname "$0")/.." && pwd)"
PORT=3316
DATA="${GALNEVEX_DB_DIR:-/tmp/galnevex-mariadb}"
ping() { mariadb-admin -h127.0.0.1 -P$PORT -uroot ping >/dev/null 2>&1; }
if ! ping; then
  rm -rf "$DATA" && mkdir -p "$DATA"
  mariadb-install-db --user=root --datadir="$DATA" --auth-root-authentication-method=normal \
    --lower-case-table-names=1 >"$DATA.install.log" 2>&1
  setsid mariadbd --user=root --datadir="$DATA" --port=$PORT --bind-address=127.0.0.1 \
    --socket="$DATA/mysqld.sock" --pid-file="$DATA/mysqld.pid" --lower-case-table-names=1 \
    >"$DATA.log" 2>&1 < /dev/null &
  for _ in $(seq 60); do ping && break; sleep 1; done
  ping || { cat "$DATA.log"; exit 1; }
fi
mariadb -h127.0.0.1 -P$PORT -uroot < "$ROOT/src/db/schema.sql"
