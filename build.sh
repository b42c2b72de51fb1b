#!/bin/sh
# Builds the site into site/bin, sets up its PostgreSQL database, starts it, runs the tests.
#   ./build.sh build | db | start | test
set -e
ROOT=$(cd "$(dirname "$0")" && pwd)
PORT=${PORT:-8080}
export PATH="$ROOT/stubs:$PATH" MONO_IOMAP=all

build() {
    for project in stubs/Telerik.Web.UI/Telerik.Web.UI.vbproj App.vbproj host/Host.vbproj tests/Tests.vbproj; do
        dotnet build "$ROOT/$project" -nologo -v:q
    done
}

db() {
    cluster=$(pg_lsclusters -h | awk 'NR==1 {print $1" "$2}')
    [ -n "$cluster" ] || { pg_createcluster 15 main; cluster="15 main"; }
    pg_ctlcluster $cluster start 2>/dev/null || true
    su postgres -c "psql -q -v ON_ERROR_STOP=1" <<SQL
DROP DATABASE IF EXISTS backend;
DROP ROLE IF EXISTS backend;
CREATE ROLE backend LOGIN PASSWORD 'backend';
CREATE DATABASE backend OWNER backend;
SQL
    PGPASSWORD=backend psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U backend backend -f "$ROOT/db/schema.sql" -f "$ROOT/db/seed.sql"
}

start() {
    echo "Site: http://127.0.0.1:$PORT/error/sql2005.aspx"
    exec mono "$ROOT/site/bin/Host.exe" "$PORT" "$ROOT/site"
}

case "$1" in
build) build ;;
db) db ;;
start) build; db; start ;;
test)
    build; db
    mono "$ROOT/site/bin/Host.exe" "$PORT" "$ROOT/site" > "$ROOT/tests/bin/site.log" 2>&1 &
    trap "kill $!" EXIT
    cd "$ROOT/tests/bin"
    SITE_URL="http://127.0.0.1:$PORT" mono "$HOME/.nuget/packages/nunit.consolerunner/3.22.0/tools/nunit3-console.exe" \
        Tests.dll --noresult --noheader --inprocess
    ;;
*) echo "usage: $0 build|db|start|test"; exit 2 ;;
esac
