#!/usr/bin/env bash
# ./site.sh start | stop | test  (see README.md)
set -euo pipefail
ROOT=$(cd "$(dirname "$0")" && pwd)
RUN="$ROOT/.run"
cd "$ROOT"

install() {
    local missing=""
    for package in mono-fastcgi-server4 nginx-light python3-aiosmtpd sqlite3; do
        dpkg -s "$package" >/dev/null 2>&1 || missing="$missing $package"
    done
    if [ -n "$missing" ]; then
        apt-get update -q
        DEBIAN_FRONTEND=noninteractive apt-get install -y -q $missing
    fi
    [ -d node_modules/jquery ] && [ -d node_modules/clipboard ] || npm ci --no-audit --no-fund
    cp node_modules/jquery/dist/jquery.min.js src/App_JScript/jquery-3.4.1.min.js
    cp node_modules/clipboard/dist/clipboard.min.js src/App_JScript/clipboard.min.js
}

build() {
    for project in src/App.vbproj example/Example.vbproj stubs/SqlServer/SqlServer.vbproj; do
        dotnet build -nologo -v quiet "$project"
    done
}

launch() {
    local name=$1
    shift
    "$@" >"$RUN/$name.log" 2>&1 &
    echo $! >"$RUN/$name.pid"
}

wait_for() {
    for _ in $(seq 1 120); do
        "$@" >/dev/null 2>&1 && return 0
        sleep 1
    done
    echo "timed out waiting for: $*" >&2
    return 1
}

start() {
    install
    build
    mkdir -p "$RUN/tmp"
    if [ ! -f "$RUN/database.sqlite" ]; then
        sqlite3 "$RUN/database.sqlite" <src/App_Data/Database.sql
        sqlite3 "$RUN/database.sqlite" <example/Data.sql
    fi
    [ -d "$RUN/mail/new" ] || rm -rf "$RUN/mail"
    launch sqlserver dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll 14330 "$RUN/database.sqlite"
    launch mail /usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:2525 -c aiosmtpd.handlers.Mailbox "$RUN/mail"
    wait_for bash -c 'echo >/dev/tcp/127.0.0.1/14330'
    wait_for bash -c 'echo >/dev/tcp/127.0.0.1/2525'
    launch fastcgi fastcgi-mono-server4 /applications=/:"$ROOT/src/" /socket=tcp:127.0.0.1:9000
    launch nginx nginx -p "$ROOT/" -c "$ROOT/host/nginx.conf"
    wait_for curl -sf http://127.0.0.1:8080/App_Themes/stylesheet-8000.css
    echo "Site running. Try: http://127.0.0.1:8080/example/open.axd?UserID=1&PasswordID=10&PasswordListID=1&PasswordFolderID=1"
}

stop() {
    for name in nginx fastcgi mail sqlserver; do
        if [ -f "$RUN/$name.pid" ]; then
            local pid
            pid=$(cat "$RUN/$name.pid")
            kill "$pid" 2>/dev/null || true
            timeout 20 tail --pid="$pid" -f /dev/null || true
            rm -f "$RUN/$name.pid"
        fi
    done
}

case "${1:-}" in
    start) start ;;
    stop) stop ;;
    test)
        trap stop EXIT
        stop
        rm -rf "$RUN/database.sqlite" "$RUN/mail"
        start
        dotnet test tests/Tests.vbproj
        ;;
    *) echo "usage: ./site.sh start|stop|test" >&2; exit 2 ;;
esac
