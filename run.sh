#!/usr/bin/env bash
# Lab Sample Collection screen: build, start, stop and test.
#   bash run.sh start   build, start PostgreSQL, fastcgi-mono-server4 and nginx; print the screen's address
#   bash run.sh stop    stop what start started, by process id
#   bash run.sh test    start, run the tests, stop; exits non-zero on any failure
# Settings: PORT (nginx, default 8080), FCGI_PORT (default 9000); the database port is the one in src/web.config.
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$PWD
RUN=$ROOT/.run
PORT=${PORT:-8080}
FCGI_PORT=${FCGI_PORT:-9000}
DBPORT=$(sed -n 's/.*Port=\([0-9]*\).*/\1/p' src/web.config)
PGBIN=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -1)
# the project's own cluster, where the postgres user can reach it whatever folder the checkout is in
PGDATA=/var/lib/postgresql/labportal-$(echo "$ROOT" | md5sum | cut -c1-8)
export MONO_IOMAP=all

build() {
    (cd src && npm install --no-audit --no-fund --loglevel=error)
    dotnet build src/App.vbproj -nologo -v q
    dotnet build stubs/SignIn/SignIn.vbproj -nologo -v q
}

start_db() {
    local new=
    if [ ! -s "$PGDATA/PG_VERSION" ]; then
        install -d -o postgres -g postgres "$PGDATA"
        runuser -u postgres -- "$PGBIN/initdb" -D "$PGDATA" -A trust -U postgres >/dev/null
        new=1
    fi
    runuser -u postgres -- "$PGBIN/pg_ctl" -D "$PGDATA" -l "$PGDATA/server.log" -w \
        -o "-p $DBPORT -k /tmp -c listen_addresses=127.0.0.1" start >/dev/null
    if [ -n "$new" ]; then
        runuser -u postgres -- psql -q -h 127.0.0.1 -p "$DBPORT" -c "CREATE DATABASE labportal"
        runuser -u postgres -- psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -p "$DBPORT" -d labportal < db/schema.sql
    fi
}

start_web() {
    nohup fastcgi-mono-server4 /applications=/:"$ROOT/src" /socket=tcp:127.0.0.1:"$FCGI_PORT" > "$RUN/fastcgi.log" 2>&1 &
    echo $! > "$RUN/fastcgi.pid"
    mkdir -p "$RUN/nginx"
    cat > "$RUN/nginx.conf" <<CONF
pid $RUN/nginx.pid;
error_log $RUN/nginx/error.log;
events {}
http {
    access_log off;
    client_body_buffer_size 1m;
    client_body_temp_path $RUN/nginx;
    fastcgi_temp_path $RUN/nginx;
    server {
        listen 127.0.0.1:$PORT;
        root $ROOT/src;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_pass 127.0.0.1:$FCGI_PORT;
        }
    }
}
CONF
    nginx -c "$RUN/nginx.conf"
    for _ in $(seq 1 120); do
        curl -sf -o /dev/null "http://127.0.0.1:$PORT/SignIn.aspx" && return 0
        sleep 1
    done
    echo "the web host did not answer; see $RUN/fastcgi.log" >&2
    return 1
}

start() {
    build
    mkdir -p "$RUN"
    start_db
    start_web
    echo "Lab Sample Collection: http://127.0.0.1:$PORT/LP/LPLabSampleCollection.aspx"
}

stop() {
    [ -s "$RUN/nginx.pid" ] && kill "$(cat "$RUN/nginx.pid")" 2>/dev/null || true
    [ -s "$RUN/fastcgi.pid" ] && kill "$(cat "$RUN/fastcgi.pid")" 2>/dev/null || true
    rm -f "$RUN/fastcgi.pid"
    [ -s "$PGDATA/postmaster.pid" ] && runuser -u postgres -- "$PGBIN/pg_ctl" -D "$PGDATA" -m fast stop >/dev/null || true
}

case "${1:-}" in
    start) start ;;
    stop) stop ;;
    test)
        trap stop EXIT
        start
        BASE_URL="http://127.0.0.1:$PORT" dotnet test tests/Tests.vbproj -nologo
        ;;
    *) echo "usage: bash run.sh start|stop|test" >&2; exit 2 ;;
esac
