#!/bin/bash
# Starts MariaDB on 127.0.0.1:3306 with lower_case_table_names=1 unless it is running, and makes
# each database named on the command line, with src/db/schema.sql and seed.sql, unless it exists.
# The program and the tests log in as oedc/oedc.
set -e
cd "$(dirname "$0")/.."
DATA=${OEDC_DATADIR:-/var/tmp/oedc-mariadb}
SQL="mariadb --socket=$DATA/mysqld.sock"
if ! mariadb-admin --socket=$DATA/mysqld.sock ping >/dev/null 2>&1; then
  [ -d "$DATA/mysql" ] || mariadb-install-db --user=root --datadir="$DATA" >/dev/null 2>&1
  mariadbd --user=root --datadir="$DATA" --socket="$DATA/mysqld.sock" --bind-address=127.0.0.1 --port=3306 \
    --lower-case-table-names=1 >"$DATA.log" 2>&1 &
  for _ in $(seq 60); do mariadb-admin --socket=$DATA/mysqld.sock ping >/dev/null 2>&1 && break; sleep 1; done
fi
$SQL -e "create user if not exists oedc@'127.0.0.1' identified by 'oedc'"
for db in "$@"; do
  $SQL -e "grant all on $db.* to oedc@'127.0.0.1'"
  if ! $SQL -e "use $db" 2>/dev/null; then
    $SQL -e "create database $db"
    cat src/db/schema.sql src/db/seed.sql | $SQL "$db"
  fi
done
