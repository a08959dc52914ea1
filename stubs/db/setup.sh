#!/bin/bash
# Stands in for the ERP's SQL Server: sets up MariaDB (run as root) with the system database
# sytaprc, the company database sytaazi, the user sytavan (password sytavan) and the catalog
# views that answer the module's SQL Server catalog queries.
# Usage: setup.sh [--reset]   --reset drops both databases and loads them again.
set -euo pipefail

DIR=$(cd "$(dirname "$0")" && pwd)
RESET=0
[ "${1:-}" = "--reset" ] && RESET=1
# SYTAVAN_DB, when set, is a suffix giving a separate pair of databases (e.g. one per test run).
PRC=sytaprc${SYTAVAN_DB:-}
AZI=sytaazi${SYTAVAN_DB:-}

# Table names as SQL Server treats them (any case), case-insensitive text, and backslashes
# taken literally in string literals as SQL Server does.
CONF=/etc/mysql/mariadb.conf.d/90-sytavan.cnf
WANT='[mysqld]
lower_case_table_names = 1
character-set-server = utf8mb4
collation-server = utf8mb4_general_ci
sql_mode = STRICT_TRANS_TABLES,ERROR_FOR_DIVISION_BY_ZERO,NO_AUTO_CREATE_USER,NO_ENGINE_SUBSTITUTION,NO_BACKSLASH_ESCAPES'
if [ "$(cat "$CONF" 2>/dev/null)" != "$WANT" ]; then
  mkdir -p "$(dirname "$CONF")"
  printf '%s\n' "$WANT" > "$CONF"
fi

running() { mariadb-admin --silent ping >/dev/null 2>&1; }

wait_up() {
  for _ in $(seq 60); do
    running && return 0
    sleep 1
  done
  echo "setup.sh: MariaDB did not start" >&2
  return 1
}

start() {
  if ! service mariadb start >/dev/null 2>&1; then
    mkdir -p /run/mysqld
    chown mysql:mysql /run/mysqld
    setsid nohup mysqld_safe >/dev/null 2>&1 < /dev/null &
  fi
  wait_up
}

sql() { mariadb -N -B -e "$1"; }

running || start
# A server started before the settings were written must restart to take them.
if [ "$(sql 'SELECT @@lower_case_table_names, @@sql_mode LIKE "%NO_BACKSLASH_ESCAPES%"')" != "$(printf '1\t1')" ]; then
  mariadb-admin shutdown
  for _ in $(seq 30); do running || break; sleep 1; done
  start
fi

if [ $RESET = 1 ]; then
  sql "DROP DATABASE IF EXISTS $PRC; DROP DATABASE IF EXISTS $AZI;"
fi

has_table() { [ "$(sql "SELECT COUNT(*) FROM information_schema.TABLES WHERE TABLE_SCHEMA = '$1' AND TABLE_NAME = '$2'")" != 0 ]; }

# Loads the files into a new database; drops it again if a file fails.
load() {
  local db=$1; shift
  sql "CREATE DATABASE $db CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci"
  if ! cat "$@" | mariadb "$db"; then
    sql "DROP DATABASE $db"
    echo "setup.sh: loading $db failed" >&2
    return 1
  fi
  echo "setup.sh: loaded $db"
}

has_table $PRC release || { sql "DROP DATABASE IF EXISTS $PRC"; load $PRC "$DIR/sytaprc.sql"; }
has_table $AZI tabanaz || { sql "DROP DATABASE IF EXISTS $AZI"; load $AZI "$DIR/sytaazi.sql" "$DIR/demo.sql"; }

sql 'CREATE DATABASE IF NOT EXISTS sys'
for db in $PRC $AZI; do
  mariadb "$db" < "$DIR/catalog.sql"
done

for host in localhost 127.0.0.1; do
  sql "CREATE USER IF NOT EXISTS 'sytavan'@'$host' IDENTIFIED BY 'sytavan';
       ALTER USER 'sytavan'@'$host' IDENTIFIED BY 'sytavan';
       GRANT ALL PRIVILEGES ON $PRC.* TO 'sytavan'@'$host';
       GRANT ALL PRIVILEGES ON $AZI.* TO 'sytavan'@'$host';
       GRANT SELECT ON sys.objects TO 'sytavan'@'$host';
       GRANT SELECT ON sys.columns TO 'sytavan'@'$host';
       GRANT SELECT ON sys.databases TO 'sytavan'@'$host';
       GRANT SELECT ON sys.syscolumns TO 'sytavan'@'$host';"
done

echo "setup.sh: MariaDB ready ($PRC, $AZI, user sytavan)"
