#!/bin/bash
# Starts the stand-ins for the vendor's ERP database (MariaDB, database `erp` from schema.sql) and
# transfer server (TransServer.exe: 127.0.0.1:50004, HTTP proxy, barcode relay).
#   start.sh           start what is not running yet
#   start.sh --fresh   also drop and recreate database erp from schema.sql and restart the server
#   start.sh stop      stop both
# Env: STUB_HOST (127.0.0.1: the loopback address the server binds), STUB_DB_DIR (/tmp/alrazo-db), STUB_DB_PORT (3307), STUB_HTTP_PORT (8080), STUB_RELAY_PORT (25031).
set -e
HERE="$(cd "$(dirname "$0")" && pwd)"
DIR="${STUB_DB_DIR:-/tmp/alrazo-db}"
export STUB_HOST="${STUB_HOST:-127.0.0.1}" STUB_DB_PORT="${STUB_DB_PORT:-3307}" STUB_HTTP_PORT="${STUB_HTTP_PORT:-8080}" STUB_RELAY_PORT="${STUB_RELAY_PORT:-25031}"
SOCK="$DIR/mysqld.sock"
SQL="mariadb --socket=$SOCK -uroot"

answers() { (exec 3<>"/dev/tcp/$STUB_HOST/$1") 2>/dev/null; }
wait_for() { for _ in $(seq 1 "$2"); do "$1" && return 0; sleep 0.5; done; echo "start.sh: $3 did not come up" >&2; return 1; }
db_up() { mariadb-admin --socket="$SOCK" -uroot ping >/dev/null 2>&1; }
srv_up() { answers 50004 && answers "$STUB_HTTP_PORT" && answers "$STUB_RELAY_PORT"; }
# the server of the pid file, only while that pid is still a TransServer (a file left from another boot names any process)
stop_srv() { p=$(cat "$DIR/transserver.pid" 2>/dev/null) && grep -qs TransServer.exe "/proc/$p/cmdline" && { kill "$p" 2>/dev/null || true; }; rm -f "$DIR/transserver.pid"; }

if [ "$1" = stop ]; then
  stop_srv
  if db_up; then mariadb-admin --socket="$SOCK" -uroot shutdown; fi
  exit 0
fi

command -v mariadbd >/dev/null || { apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mariadb-server >/dev/null; }
mkdir -p "$DIR"
cat >"$DIR/my.cnf" <<EOF
[mysqld]
datadir=$DIR/data
socket=$SOCK
pid-file=$DIR/mysqld.pid
log-error=$DIR/mysqld.log
port=$STUB_DB_PORT
bind-address=127.0.0.1
user=$(id -un)
skip-name-resolve
lower_case_table_names=1
sql_mode=NO_ENGINE_SUBSTITUTION
character-set-server=utf8mb4
collation-server=utf8mb4_general_ci
EOF
if [ ! -d "$DIR/data/mysql" ]; then
  mariadb-install-db --defaults-file="$DIR/my.cnf" --auth-root-authentication-method=normal --skip-test-db >"$DIR/install.log" 2>&1
fi
if ! db_up; then
  setsid mariadbd --defaults-file="$DIR/my.cnf" </dev/null >/dev/null 2>&1 &
  wait_for db_up 60 MariaDB
  $SQL -e "CREATE USER IF NOT EXISTS 'root'@'127.0.0.1'; GRANT ALL ON *.* TO 'root'@'127.0.0.1' WITH GRANT OPTION;"
fi
if [ "$1" = --fresh ]; then $SQL -e "DROP DATABASE IF EXISTS erp"; fi
if [ -z "$($SQL -N -e "SHOW DATABASES LIKE 'erp'")" ]; then
  $SQL -e "CREATE DATABASE erp CHARACTER SET utf8mb4"
  $SQL erp <"$HERE/schema.sql"
fi

if [ "$1" = --fresh ] && [ -f "$DIR/transserver.pid" ]; then   # a rebuilt server takes over
  stop_srv
  for _ in $(seq 40); do answers 50004 || break; sleep 0.25; done
fi
if ! srv_up; then
  [ -f "$HERE/bin/TransServer.exe" ] || (cd "$HERE/../.." && dotnet build stubs/TransServer/TransServer.csproj >/dev/null)
  setsid mono "$HERE/bin/TransServer.exe" </dev/null >>"$DIR/transserver.log" 2>&1 &
  echo $! >"$DIR/transserver.pid"
  wait_for srv_up 60 TransServer
fi
