#!/bin/bash
# Starts the shop-link page on http://localhost:8080 (MariaDB, Mono FastCGI, nginx).
# `bash run.sh` serves until stopped; `bash run.sh test` runs the tests against it and stops.
set -e
cd "$(dirname "$0")"
root=$PWD
pids=()
stop() { for p in "${pids[@]}"; do kill "$p" 2>/dev/null || true; done; wait 2>/dev/null || true; }
trap stop EXIT
trap "exit 130" INT TERM

if [ "$(command -v fastcgi-mono-server4 nginx mysqld mcs | wc -l)" != 4 ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-devel mono-fastcgi-server4 nginx-light mariadb-server >/dev/null
fi

if ! mysqladmin ping >/dev/null 2>&1; then
    mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld
    mysqld --user=mysql >/tmp/shoplink-mariadb.log 2>&1 &
    pids+=($!)
    for i in $(seq 60); do mysqladmin ping >/dev/null 2>&1 && break; sleep 1; done
fi
mysql -e "CREATE DATABASE IF NOT EXISTS pos CHARACTER SET utf8mb4;
  CREATE USER IF NOT EXISTS 'pos'@'localhost' IDENTIFIED BY 'pos';
  GRANT ALL ON pos.* TO 'pos'@'localhost';"
mysql pos < db/schema.sql

dotnet build src/App.vbproj -nologo -v q

PATH="$root/stubs:$PATH" fastcgi-mono-server4 /applications=/:"$root/src" /socket=tcp:127.0.0.1:9000 >/tmp/shoplink-fastcgi.log 2>&1 &
pids+=($!)
nginx -p "$root/" -c conf/nginx.conf -g 'daemon off;' &
pids+=($!)
for i in $(seq 120); do curl -sf -o /dev/null "http://localhost:8080/Media_Player_Media_Shoplink.aspx?mediaid=0" && break; sleep 1; done

if [ "$1" = test ]; then
    mysql pos < tests/seed.sql
    set +e
    dotnet test tests -nologo
    exit $?
fi
echo "Serving http://localhost:8080/Media_Player_Media_Shoplink.aspx?mediaid=N (Ctrl+C stops)"
wait
