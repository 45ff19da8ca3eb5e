#!/usr/bin/env bash
# ./run.sh test   builds ElviVio and runs all tests on its own Xvfb display with a window manager.
# ./run.sh start  starts ElviVio on the current display.
# Both first start a MariaDB of their own on 127.0.0.1 (port ELVIVIO_PORT, default 3307),
# loaded with db/schema.sql and db/beispieldaten.sql; it is stopped again at the end.
set -eu
cd "$(dirname "$0")"
PORT=${ELVIVIO_PORT:-3307}
TMP=$(mktemp -d)
trap 'kill $(jobs -p) 2>/dev/null; wait 2>/dev/null; rm -rf "$TMP"' EXIT

mariadb-install-db --user=root --datadir="$TMP/db" >/dev/null
mariadbd --user=root --datadir="$TMP/db" --socket="$TMP/sock" --port="$PORT" --bind-address=127.0.0.1 \
  --skip-log-error >/dev/null 2>&1 &
for i in $(seq 60); do mariadb-admin --socket="$TMP/sock" ping >/dev/null 2>&1 && break; sleep 0.5; done
mariadb --socket="$TMP/sock" <<SQL
CREATE DATABASE FHVDSTUDENTEN;
CREATE USER 'elvivio'@'localhost' IDENTIFIED BY 'elvivio';
CREATE USER 'elvivio'@'%' IDENTIFIED BY 'elvivio';
GRANT ALL ON FHVDSTUDENTEN.* TO 'elvivio'@'localhost';
GRANT ALL ON FHVDSTUDENTEN.* TO 'elvivio'@'%';
USE FHVDSTUDENTEN;
SOURCE db/schema.sql;
SOURCE db/beispieldaten.sql;
SQL
export ELVIVIO_DB="server=127.0.0.1; Port=$PORT; uid=elvivio; pwd=elvivio; database=FHVDSTUDENTEN; SslMode=None"
export LANG=de_DE.UTF-8 DOTNET_CLI_UI_LANGUAGE=en

case "${1:-}" in
  test)
    Xvfb :77 -screen 0 1280x1024x24 -nolisten tcp >/dev/null 2>&1 &
    sleep 1
    export DISPLAY=:77
    matchbox-window-manager -use_titlebar no >/dev/null 2>&1 &
    sleep 1
    dotnet test tests/ElviVio.Tests.vbproj ;;
  start)
    dotnet build src/ElviVio.vbproj -o "$TMP/bin" >/dev/null
    mono "$TMP/bin/ElviVio.exe" ;;
  *) echo "usage: ./run.sh test|start" >&2; exit 2 ;;
esac
