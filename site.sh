#!/usr/bin/env bash
# Builds the site and serves it with fastcgi-mono-server4 behind nginx on 127.0.0.1:$PORT.
#   ./site.sh start   build and start (PORT, default 8080; SQLSERVER_STANDIN_DATA, the stand-in's database folder)
#   ./site.sh stop    stop what start started
#   ./site.sh test    build, start on a port of its own (PORT, default 8180) with a fresh database folder, run tests/, stop
set -eu
cd "$(dirname "$0")"
[ "${1:-}" = test ] && : "${PORT:=8180}"
RUN="$PWD/.run/${PORT:=8080}"
FASTCGI_PORT=$((PORT + 1))

start() {
    dotnet build src/alvofen.vbproj -nologo -v quiet
    mkdir -p "$RUN"
    sed -e "s|@RUN@|$RUN|g" -e "s|@PORT@|$PORT|g" -e "s|@FASTCGI_PORT@|$FASTCGI_PORT|g" -e "s|@SITE@|$PWD/src|g" \
        nginx.conf > "$RUN/nginx.conf"
    fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:$FASTCGI_PORT > "$RUN/mono.log" 2>&1 &
    echo $! > "$RUN/mono.pid"
    nginx -p "$RUN" -c "$RUN/nginx.conf" > "$RUN/nginx.log" 2>&1 &
    # the first request compiles the pages: wait for the home page
    for _ in $(seq 120); do
        curl -sf -o /dev/null "http://127.0.0.1:$PORT/Default.aspx" && echo "serving on http://127.0.0.1:$PORT/" && return
        sleep 1
    done
    echo "the site did not start, see $RUN/mono.log" >&2
    stop
    return 1
}

stop() {
    for name in nginx mono; do
        [ -f "$RUN/$name.pid" ] && kill "$(cat "$RUN/$name.pid")" 2>/dev/null || true
        rm -f "$RUN/$name.pid"
    done
}

case "${1:-}" in
    start) start ;;
    stop) stop ;;
    test)
        export SQLSERVER_STANDIN_DATA SITE_URL="http://127.0.0.1:$PORT/"
        SQLSERVER_STANDIN_DATA=$(mktemp -d)
        start
        trap 'stop; rm -rf "$SQLSERVER_STANDIN_DATA"' EXIT
        dotnet test tests/tests.vbproj -nologo
        ;;
    *) echo "usage: $0 start|stop|test" >&2; exit 2 ;;
esac
