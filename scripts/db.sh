#!/bin/bash
# Starts the project's own MariaDB on 127.0.0.1 (private data folder under .run/), loads db/*.sql into the
# EvviTix database and writes the ODBC DSN "EvviTix" into .run/odbc.ini. Source it: it exports ODBCINI.
ROOT="$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)"
RUN="${EVVITIX_RUN:-$ROOT/.run}"
DB_PORT="${DB_PORT:-3317}"
mkdir -p "$RUN"
if ! mysqladmin --no-defaults --socket="$RUN/mysqld.sock" -uroot status >/dev/null 2>&1; then
    if [ ! -d "$RUN/data/mysql" ]; then
        mysql_install_db --no-defaults --datadir="$RUN/data" --user=root >"$RUN/install.log" 2>&1
    fi
    mysqld --no-defaults --datadir="$RUN/data" --socket="$RUN/mysqld.sock" --port="$DB_PORT" \
        --bind-address=127.0.0.1 --lower-case-table-names=1 --user=root --pid-file="$RUN/mysqld.pid" >"$RUN/mysqld.log" 2>&1 &
    for i in $(seq 60); do
        mysqladmin --no-defaults --socket="$RUN/mysqld.sock" -uroot status >/dev/null 2>&1 && break
        sleep 1
    done
fi
SQL="mysql --no-defaults --socket=$RUN/mysqld.sock -uroot"
$SQL -e "DROP DATABASE IF EXISTS evvitix; CREATE DATABASE evvitix;
  CREATE USER IF NOT EXISTS 'evvitix'@'127.0.0.1' IDENTIFIED BY 'evvitix';
  GRANT ALL ON evvitix.* TO 'evvitix'@'127.0.0.1';" || return 1 2>/dev/null || exit 1
for f in "$ROOT"/db/*.sql; do
    [ -e "$f" ] && { $SQL evvitix < "$f" || { echo "db: failed loading $f"; return 1 2>/dev/null || exit 1; }; }
done
cat > "$RUN/odbc.ini" <<INI
[EvviTix]
Driver=MariaDB Unicode
SERVER=127.0.0.1
PORT=$DB_PORT
DATABASE=evvitix
USER=evvitix
PASSWORD=evvitix
INI
export ODBCINI="$RUN/odbc.ini"
