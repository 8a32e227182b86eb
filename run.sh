#!/usr/bin/env bash
# ./run.sh start [PORT]  builds, starts PostgreSQL with the schema and the sample data of stubs/, and
#                        serves the site on http://127.0.0.1:PORT (default 8080) until stopped.
# ./run.sh test          builds, starts PostgreSQL with the schema, serves the site on port 8091
#                        and runs the tests, which empty the page's tables.
# As root, with the packages that .ci/run installs.
set -euo pipefail
root=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
cd "$root"

build() {
    npm ci --no-audit --no-fund --silent
    dotnet build src/App.vbproj -nologo -v q
}

database() {
    pg_lsclusters -h | grep -q ' online ' || pg_ctlcluster 15 main start
    su postgres -c "psql -q -v ON_ERROR_STOP=1" <<'SQL'
SELECT 'CREATE ROLE cas LOGIN PASSWORD ''cas''' WHERE NOT EXISTS (SELECT FROM pg_roles WHERE rolname = 'cas')\gexec
SELECT 'CREATE DATABASE cas OWNER cas' WHERE NOT EXISTS (SELECT FROM pg_database WHERE datname = 'cas')\gexec
SQL
    for f in "$@"; do
        PGPASSWORD=cas PGOPTIONS='-c client_min_messages=warning' psql -q -h 127.0.0.1 -U cas -d cas -v ON_ERROR_STOP=1 -f "$f"
    done
}

# serve PORT: fastcgi-mono-server4 on PORT+1000 behind nginx on PORT, in the background.
serve() {
    sed -e "s|@PORT@|$1|g" -e "s|@FASTCGI@|$(($1 + 1000))|g" -e "s|@ROOT@|$root/src|g" conf/nginx.conf > "/tmp/hig-nginx-$1.conf"
    MONO_IOMAP=all fastcgi-mono-server4 /applications=/:"$root/src" /socket=tcp:127.0.0.1:$(($1 + 1000)) > "/tmp/hig-mono-$1.log" 2>&1 &
    pids="$!"
    nginx -c "/tmp/hig-nginx-$1.conf" &
    pids="$pids $!"
    trap 'kill $pids 2>/dev/null' EXIT
    for _ in $(seq 60); do
        curl -sf -o /dev/null "http://127.0.0.1:$1/Login.aspx" && return 0
        sleep 1
    done
    echo "the site did not start; see /tmp/hig-mono-$1.log" >&2
    return 1
}

case "${1:-}" in
start)
    build
    database src/App_Data/schema.sql stubs/sample-data.sql
    serve "${2:-8080}"
    echo "Serving http://127.0.0.1:${2:-8080}/Login.aspx?UserCode=demo&HoCode=H001 (Ctrl+C stops it)"
    wait
    ;;
test)
    build
    database src/App_Data/schema.sql
    serve 8091
    dotnet build tests/Tests.vbproj -nologo -v q
    packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
    mono "$packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" tests/bin/Tests.dll
    ;;
*)
    echo "usage: ./run.sh start [PORT] | ./run.sh test" >&2
    exit 2
    ;;
esac
