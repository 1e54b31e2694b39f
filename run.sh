#!/bin/bash
# ./run.sh start: runs Teldalor; ./run.sh test: builds and runs the tests.
# Both start a local MariaDB (data in .db/, port 3307) unless one runs there, and stop what they start.
set -e
cd "$(dirname "$0")"
export LANG=C.UTF-8 MONO_IOMAP=all
SQL="mariadb --no-defaults -h127.0.0.1 -P3307 -uroot"
pids=
trap 'kill $pids 2>/dev/null; wait' EXIT
if ! $SQL -e '' 2>/dev/null; then
  D=$PWD/.db
  [ -d "$D/mysql" ] || mariadb-install-db --no-defaults --datadir="$D" --user=root --auth-root-authentication-method=normal --skip-test-db >/dev/null
  mariadbd --no-defaults --datadir="$D" --socket="$D/db.sock" --port=3307 --bind-address=127.0.0.1 --user=root --pid-file="$D/db.pid" --log-error="$D/db.err" --skip-name-resolve &
  pids=$!
  until $SQL -e '' 2>/dev/null; do sleep 0.3; done
fi
if [ "$1" = test ]; then
  if [ -z "$DISPLAY" ]; then
    Xvfb :98 -screen 0 1024x768x24 -nolisten tcp &
    pids="$pids $!"
    until [ -e /tmp/.X11-unix/X98 ]; do sleep 0.2; done
    export DISPLAY=:98
  fi
  $SQL -e 'DROP DATABASE IF EXISTS teldalor_test; CREATE DATABASE teldalor_test'
  $SQL teldalor_test < src/schema.sql
  dotnet test tests
else
  $SQL -e 'USE teldalor' 2>/dev/null || { $SQL -e 'CREATE DATABASE teldalor'; $SQL teldalor < src/schema.sql; }
  dotnet build src
  mono src/bin/Debug/net48/Teldalor.exe
fi
