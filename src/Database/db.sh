#!/usr/bin/env bash
# Starts the program's private MariaDB on 127.0.0.1 (port and credentials read from src/App.config),
# data folder .db/ at the checkout's root, then (re)loads the schema. With --sample it also loads the
# sample rows kept in stubs/sample.sql.
set -euo pipefail
root=$(cd "$(dirname "$0")/../.." && pwd)
conf="$root/src/App.config"
port=$(grep -o 'Port=[0-9]*' "$conf" | head -1 | cut -d= -f2)
user=$(grep -o 'User ID=[^;]*' "$conf" | head -1 | cut -d= -f2)
pass=$(grep -o 'Password=[^;]*' "$conf" | head -1 | cut -d= -f2)
data="$root/.db"
sock="$data/mysqld.sock"
me=$(id -un)

if [ ! -d "$data/mysql" ]; then
  mkdir -p "$data"
  mariadb-install-db --no-defaults --datadir="$data" --user="$me" \
    --auth-root-authentication-method=normal >"$data/install.log" 2>&1
fi

if ! mariadb-admin --no-defaults --socket="$sock" -uroot ping >/dev/null 2>&1; then
  mariadbd --no-defaults --datadir="$data" --user="$me" --port="$port" --bind-address=127.0.0.1 \
    --socket="$sock" --pid-file="$data/mysqld.pid" --log-error="$data/error.log" \
    --character-set-server=utf8mb4 --collation-server=utf8mb4_general_ci >/dev/null 2>&1 &
  for _ in $(seq 1 60); do
    mariadb-admin --no-defaults --socket="$sock" -uroot ping >/dev/null 2>&1 && break
    sleep 0.5
  done
fi

sql() { mariadb --no-defaults --socket="$sock" -uroot "$@"; }
sql -e "CREATE USER IF NOT EXISTS '$user'@'127.0.0.1' IDENTIFIED BY '$pass';
        CREATE USER IF NOT EXISTS '$user'@'localhost' IDENTIFIED BY '$pass';
        GRANT ALL ON *.* TO '$user'@'127.0.0.1'; GRANT ALL ON *.* TO '$user'@'localhost';"
sql < "$root/src/Database/schema.sql"
if [ "${1:-}" = "--sample" ]; then
  sql < "$root/stubs/sample.sql"
fi
