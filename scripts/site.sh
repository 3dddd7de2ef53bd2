#!/usr/bin/env bash
# The Review Cancel site on this machine: PostgreSQL, fastcgi-mono-server4 and nginx, all on 127.0.0.1.
#   bash scripts/site.sh start   installs what is missing, builds, starts everything, prints the screen's URL
#   bash scripts/site.sh stop    stops what start started
#   bash scripts/site.sh test    start, the tests, stop; exits with the test runner's code
set -euo pipefail
cd "$(dirname "$0")/.."
ROOT=$PWD
RUN=$ROOT/.run
URL=http://127.0.0.1:8080/Insurance/ReviewDetails.aspx
DB=reviewcancel
export MONO_IOMAP=all

install_missing() {
    local missing=() pkg
    for pkg in mono-complete mono-fastcgi-server4 nginx-light postgresql binutils-mingw-w64-x86-64; do
        dpkg -s "$pkg" >/dev/null 2>&1 || missing+=("$pkg")
    done
    if [ ${#missing[@]} -gt 0 ]; then
        apt-get update
        DEBIAN_FRONTEND=noninteractive apt-get install -y "${missing[@]}"
    fi
    [ -d node_modules/datatables.net-dt ] || npm install --no-audit --no-fund
}

start_database() {
    if ! pg_lsclusters -h | grep -q online; then
        service postgresql start
        touch "$RUN/postgresql.started"
    fi
    local psql=(runuser -u postgres -- psql -v ON_ERROR_STOP=1 -qtA)
    for i in $(seq 30); do "${psql[@]}" -c 'SELECT 1' >/dev/null 2>&1 && break; sleep 1; done
    if [ -z "$("${psql[@]}" -c "SELECT 1 FROM pg_database WHERE datname = '$DB'")" ]; then
        "${psql[@]}" -c "DO \$\$BEGIN IF NOT EXISTS (SELECT FROM pg_roles WHERE rolname = '$DB') THEN CREATE ROLE $DB LOGIN PASSWORD '$DB'; END IF; END\$\$"
        "${psql[@]}" -c "CREATE DATABASE $DB OWNER $DB"
        PGPASSWORD=$DB psql -v ON_ERROR_STOP=1 -q -h 127.0.0.1 -U $DB -d $DB -f src/App_Data/schema.sql
    fi
}

start() {
    mkdir -p "$RUN/temp"
    install_missing
    dotnet build src/App.vbproj -nologo -v q
    start_database
    nohup fastcgi-mono-server4 /applications=/:"$ROOT/src" /socket=tcp:127.0.0.1:9000 >"$RUN/fastcgi.log" 2>&1 &
    echo $! >"$RUN/fastcgi.pid"
    nginx -p "$RUN/" -c "$ROOT/scripts/nginx.conf"
    for i in $(seq 60); do
        curl -sf -o /dev/null "$URL" && break
        sleep 1
    done
    echo "The Review Cancel screen: $URL?Module=<module>&Nsubmenuid=<submenu id>"
}

stop() {
    [ -f "$RUN/nginx.pid" ] && nginx -p "$RUN/" -c "$ROOT/scripts/nginx.conf" -s stop || true
    [ -f "$RUN/fastcgi.pid" ] && kill "$(cat "$RUN/fastcgi.pid")" 2>/dev/null || true
    rm -f "$RUN/fastcgi.pid"
    if [ -f "$RUN/postgresql.started" ]; then
        service postgresql stop
        rm -f "$RUN/postgresql.started"
    fi
}

case "${1:-}" in
    start) start ;;
    stop) stop ;;
    test)
        start
        rc=0
        dotnet test tests/ReviewCancel.Tests/ReviewCancel.Tests.vbproj -nologo || rc=$?
        stop
        exit $rc ;;
    *) echo "usage: bash scripts/site.sh start|stop|test" >&2; exit 2 ;;
esac
