#!/usr/bin/env bash
# bash run.sh start : builds and serves the site at http://127.0.0.1:8086/ with its database; Ctrl-C stops it.
# bash run.sh test  : builds, starts the same, runs every test, stops what it started; non-zero on any failure.
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$PWD
mkdir -p .run

PACKAGES="mono-runtime mono-fastcgi-server4 libmono-system-web-extensions4.0-cil libmono-system-data-datasetextensions4.0-cil
    nginx-light postgresql binutils-mingw-w64-x86-64 libjs-jquery"
if ! dpkg -s $PACKAGES >/dev/null 2>&1; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y --no-install-recommends $PACKAGES
fi

dotnet build src/App.vbproj -nologo -v q
stop() {
    nginx -p "$ROOT/" -c "$ROOT/nginx.conf" -s stop 2>/dev/null || true
    [ -n "${FASTCGI:-}" ] && kill "$FASTCGI" 2>/dev/null || true
    [ -n "${PGDATA:-}" ] && { as_pg "$PGBIN/pg_ctl" -D "$PGDATA" -m fast stop >/dev/null; rm -rf "$PGDATA"; } || true
}
trap stop EXIT

# A private PostgreSQL on 127.0.0.1:55432 (web/web.config's connection string) with the schema.
PGBIN=$(ls -d /usr/lib/postgresql/*/bin | tail -n 1)
PGDATA=$(mktemp -d /tmp/familyhistory-pg.XXXXXX)
as_pg() { if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"; else "$@"; fi; }
[ "$(id -u)" = 0 ] && chown postgres "$PGDATA"
as_pg "$PGBIN/initdb" -D "$PGDATA" -U cas --auth=trust >/dev/null
as_pg "$PGBIN/pg_ctl" -D "$PGDATA" -l "$PGDATA/server.log" -o "-p 55432 -k /tmp -c listen_addresses=127.0.0.1" -w start >/dev/null
psql -q -h 127.0.0.1 -p 55432 -U cas -d postgres -c "CREATE DATABASE cas"
psql -q -h 127.0.0.1 -p 55432 -U cas -d cas -v ON_ERROR_STOP=1 -f src/schema.sql

fastcgi-mono-server4 /applications=/:"$ROOT/web/" /socket=tcp:127.0.0.1:9086 >.run/fastcgi.log 2>&1 &
FASTCGI=$!
nginx -p "$ROOT/" -c "$ROOT/nginx.conf"
for i in $(seq 1 60); do curl -s -o /dev/null http://127.0.0.1:8086/SignIn.axd && break; sleep 1; done

case "${1:-}" in
start)
    echo "Serving http://127.0.0.1:8086/EMR/FamilyHistory.aspx (database: psql -h 127.0.0.1 -p 55432 -U cas cas). Ctrl-C stops."
    wait ;;
test)
    dotnet build tests/Tests.vbproj -nologo -v q
    mono "$(dotnet nuget locals global-packages -l | sed 's/^[^:]*: //')xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" tests/bin/Tests.dll -appdomains required ;;
*)
    echo "usage: bash run.sh start|test" >&2; exit 2 ;;
esac
