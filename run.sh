#!/usr/bin/env bash
# The Diagnosis page site: ./run.sh start (install what is missing, build, start PostgreSQL and the site),
# ./run.sh test (start on a fresh sample database, build and run every test, stop), ./run.sh stop.
set -euo pipefail
cd "$(dirname "$0")"
SITE=http://127.0.0.1:8080

setup() {
    local need=""
    for p in mono-complete mono-fastcgi-server4 nginx-light postgresql curl; do
        dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
    done
    if [ -n "$need" ]; then
        apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null
    fi
    [ -d node_modules/jquery-ui ] || npm ci --no-audit --no-fund
    mkdir -p src/jqueryui/js src/jqueryui/css/cupertino
    cp node_modules/jquery/jquery.js src/jqueryui/js/jquery-1.9.0.js
    cp node_modules/jquery-ui/dist/jquery-ui.js src/jqueryui/js/jquery-ui.js
    cp node_modules/jquery-ui/dist/themes/cupertino/jquery-ui.css src/jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css
    cp -r node_modules/jquery-ui/dist/themes/cupertino/images src/jqueryui/css/cupertino/
    pg_ctlcluster $(pg_lsclusters -h | awk 'NR == 1 {print $1, $2}') start 2>/dev/null || true
    if [ "${1:-}" = fresh ]; then
        su postgres -c "dropdb --force --if-exists emr"
    fi
    if ! su postgres -c "psql -tAc \"SELECT 1 FROM pg_database WHERE datname = 'emr'\"" | grep -q 1; then
        su postgres -c "psql -qc \"CREATE ROLE emr LOGIN PASSWORD 'emr'\"" 2>/dev/null || true
        su postgres -c "createdb -O emr emr"
        PGPASSWORD=emr psql -h 127.0.0.1 -U emr -d emr -q -v ON_ERROR_STOP=1 -f db/schema.sql -f db/sample.sql >/dev/null
    fi
    dotnet build src/App.vbproj -nologo -v:q
}

stop() {
    nginx -p "$PWD/" -c hosting/nginx.conf -s stop 2>/dev/null || true
    pkill -f 'fastcgi-mono-server4.*127.0.0.1:9090' 2>/dev/null || true
    sleep 1
}

start() {
    stop
    setup "${1:-}"
    nohup fastcgi-mono-server4 /applications=/:"$PWD/src/" /socket=tcp:127.0.0.1:9090 >/tmp/emr-diagnosis-mono.log 2>&1 &
    nginx -p "$PWD/" -c hosting/nginx.conf
    for _ in $(seq 60); do
        curl -fs -o /dev/null "$SITE/Login.aspx" && break
        sleep 2
    done
    echo "Diagnosis page of a sample visit:"
    echo "  $SITE/EMR/Diagnosis.aspx?pt_no=P1001&VisitNo=V3&DoCode=D001&VisitDate=15/12/2026"
}

case "${1:-}" in
    start) start ;;
    stop) stop ;;
    test)
        start fresh
        trap stop EXIT
        dotnet test tests/App.Tests.vbproj -nologo
        ;;
    *) echo "usage: $0 start|test|stop" >&2; exit 2 ;;
esac
