#!/bin/bash
# ./run.sh       builds MobilEtiketBas and starts it against the stand-ins in stubs/.
# ./run.sh test  builds everything and runs the tests.
# Each first installs what this machine lacks, starts the stand-in database (MariaDB on
# 127.0.0.1:3306, data in $DB) and adds two stand-in printer queues to CUPS.
set -e
cd "$(dirname "$0")"
export MONO_IOMAP=all
DB=${MOBILETIKET_DB:-/var/tmp/mobiletiket-db}

if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || ! command -v mariadbd >/dev/null \
   || ! command -v cupsd >/dev/null || ! command -v icewm >/dev/null; then
  apt-get update
  DEBIAN_FRONTEND=noninteractive apt-get install -y mono-complete xvfb mariadb-server
  DEBIAN_FRONTEND=noninteractive apt-get install -y --no-install-recommends cups icewm
fi

sql() { mariadb -uroot -h127.0.0.1 -P3306 "$@"; }
if ! sql -e 'select 1' >/dev/null 2>&1; then
  [ -d "$DB/mysql" ] || mariadb-install-db --datadir="$DB" --user=root --auth-root-authentication-method=normal >/dev/null
  setsid mariadbd --datadir="$DB" --user=root --socket="$DB/sock" --port=3306 --bind-address=127.0.0.1 >"$DB.log" 2>&1 &
  for i in $(seq 60); do sql -e 'select 1' >/dev/null 2>&1 && break; sleep 1; done
fi
if [ -z "$(sql -N -e "SHOW DATABASES LIKE 'mobiletiket'")" ]; then
  sql -e 'CREATE DATABASE mobiletiket CHARACTER SET utf8mb4'
  cat stubs/db/schema.sql stubs/db/seed.sql | sql mobiletiket
fi

pgrep -x cupsd >/dev/null || cupsd
for i in $(seq 30); do lpstat -r >/dev/null 2>&1 && break; sleep 1; done
for p in Etiket_Yazicisi Fis_Yazicisi; do
  lpstat -p "$p" >/dev/null 2>&1 || lpadmin -p "$p" -E -v socket://127.0.0.1:9
done

if [ "$1" = test ]; then
  sql -e 'DROP DATABASE IF EXISTS mobiletiket_test; CREATE DATABASE mobiletiket_test CHARACTER SET utf8mb4'
  sql mobiletiket_test < stubs/db/schema.sql
  xvfb-run -a dotnet test tests/MobilEtiketBas.Tests.vbproj
else
  dotnet build src/MobilEtiketBas.vbproj
  if [ -z "$DISPLAY" ]; then
    export DISPLAY=:77
    Xvfb :77 -screen 0 1024x768x24 >/dev/null 2>&1 &
    sleep 2
    icewm >/dev/null 2>&1 &
  fi
  mono src/bin/Debug/net48/MobilEtiketBas.exe
fi
