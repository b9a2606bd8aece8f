#!/usr/bin/env bash
# Starts the site on http://127.0.0.1:8080 until Ctrl-C. "./run.sh test" starts it in the background and runs the tests.
set -e
cd "$(dirname "$0")"
root=$PWD
missing=""
for p in mono-fastcgi-server4 nginx-light postgresql; do
    dpkg -s $p >/dev/null 2>&1 || missing="$missing $p"
done
if [ -n "$missing" ]; then
    apt-get update && apt-get install -y $missing
fi
pg=$(ls /etc/postgresql | head -n 1)
# A lock file left by a server that no longer runs stops a new one from starting.
pg_ctlcluster $pg main status >/dev/null 2>&1 || { rm -f /var/run/postgresql/.s.PGSQL.*.lock; pg_ctlcluster $pg main start; }
cd /tmp
su postgres -c "psql -tAc \"SELECT 1 FROM pg_roles WHERE rolname = 'canteen'\"" | grep -q 1 ||
    su postgres -c "psql -qc \"CREATE ROLE canteen LOGIN PASSWORD 'canteen'\""
su postgres -c "psql -tAc \"SELECT 1 FROM pg_database WHERE datname = 'canteen'\"" | grep -q 1 ||
    su postgres -c "createdb -O canteen canteen"
cd "$root"
PGPASSWORD=canteen psql -h 127.0.0.1 -U canteen -d canteen -q -v ON_ERROR_STOP=1 -f db/schema.sql
dotnet build src/App.vbproj -nologo -v q

PATH="$root/stubs:$PATH" MONO_IOMAP=all fastcgi-mono-server4 /applications=/:"$root/src" /socket=tcp:127.0.0.1:9000 >/tmp/canteen-mono.log 2>&1 &
mono_pid=$!
nginx -p "$root/" -c nginx.conf &
nginx_pid=$!
trap 'kill $mono_pid $nginx_pid' EXIT
url=http://127.0.0.1:8080/IP/CanteenBillPatientWise.aspx
for i in $(seq 120); do
    curl -s -o /dev/null "$url" && break
    sleep 1
done
echo "The page: $url"
if [ "$1" = test ]; then
    dotnet test tests
else
    wait
fi
