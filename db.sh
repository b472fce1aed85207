#!/bin/bash
# Starts MariaDB on 127.0.0.1:3310 (data in .mariadb/ unless MARIADB_DIR is set) when it
# isn't running, and loads the program's databases when they are missing.
set -e
cd "$(dirname "$0")"
DIR="${MARIADB_DIR:-$PWD/.mariadb}"
MYSQL="mysql -h127.0.0.1 -P3310 -uroot"
if ! $MYSQL -e 'select 1' >/dev/null 2>&1; then
  if [ ! -d "$DIR/mysql" ]; then
    mkdir -p "$DIR"
    mysql_install_db --user=root --datadir="$DIR" --auth-root-authentication-method=normal >"$DIR.install.log" 2>&1
  fi
  # lower_case_table_names and sql-mode as MyApplication writes them into my.ini; room for the
  # connections that the test suite's windows hold open at once
  (mariadbd --user=root --datadir="$DIR" --port=3310 --socket="$DIR/sock" --bind-address=127.0.0.1 \
    --max-connections=500 --lower_case_table_names=1 --sql-mode=STRICT_TRANS_TABLES,NO_AUTO_CREATE_USER,NO_ENGINE_SUBSTITUTION >"$DIR.log" 2>&1 &)
  for i in $(seq 1 60); do $MYSQL -e 'select 1' >/dev/null 2>&1 && break; sleep 1; done
fi
for f in 105_CaldaTix/src/Database/defaultsas.sql; do
  [ -f "$f" ] || continue
  db=$(basename "$f" .sql)
  if [ -z "$($MYSQL -N -e "show databases like '$db'")" ]; then
    $MYSQL -e "create database \`$db\`"
    $MYSQL "$db" < "$f"
  fi
done
# schemasas: the year structure newyearform copies when a company has no previous year
# (table.sql and its default rows, tabledata.sql).
if [ -z "$($MYSQL -N -e "show databases like 'schemasas'")" ]; then
  $MYSQL -e 'create database `schemasas`'
  $MYSQL schemasas < 105_CaldaTix/src/Database/table.sql
  $MYSQL schemasas < 105_CaldaTix/src/Database/tabledata.sql
fi
# The company dialog offers the years of the year databases (garretraYYYYYYYY); when there is
# none, the current financial year's (it starts on 1 April) is made from the same two files.
if [ -z "$($MYSQL -N -e "show databases where \`Database\` regexp '^garretra[0-9]{8}$'")" ]; then
  y=$(date +%Y); [ "$(date +%-m)" -lt 4 ] && y=$((y-1))
  $MYSQL -e "create database \`garretra$y$((y+1))\`"
  $MYSQL "garretra$y$((y+1))" < 105_CaldaTix/src/Database/table.sql
  $MYSQL "garretra$y$((y+1))" < 105_CaldaTix/src/Database/tabledata.sql
fi
