#!/usr/bin/env bash
# The project's commands: install | build | db | start | stop | test
#   install  apt-get what is missing (Mono, fastcgi-mono-server4, nginx-light, PostgreSQL, jQuery and jQuery UI)
#   build    builds the site (src/bin) and the sign-in stand-in
#   db       starts PostgreSQL on 127.0.0.1 and (re)loads db/schema.sql and db/sample.sql
#   start    db, then the site: fastcgi-mono-server4 behind nginx on 127.0.0.1
#   test     install, build, start, then the tests under tests/
set -euo pipefail
ROOT=$(cd "$(dirname "$0")/.." && pwd)
RUN=$ROOT/.run
HTTP_PORT=${HTTP_PORT:-8080}
FCGI_PORT=${FCGI_PORT:-9123}
PG_PORT=5433
PGDATA=/var/tmp/consumption-pg
mkdir -p "$RUN"

install() {
    local missing=0
    for cmd in mono fastcgi-mono-server4 nginx psql curl; do command -v $cmd >/dev/null || missing=1; done
    [ -d /usr/lib/postgresql ] && [ -d /usr/share/javascript/jquery-ui-themes/cupertino ] || missing=1
    [ $missing = 0 ] && return
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y mono-complete mono-fastcgi-server4 nginx-light postgresql \
        libjs-jquery libjs-jquery-ui libjs-jquery-ui-theme-cupertino curl
}

build() {
    dotnet build "$ROOT/src/App.vbproj" -nologo -v q
    dotnet build "$ROOT/stubs/SignIn.vbproj" -nologo -v q
}

db() {
    PGBIN=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -1)
    if [ ! -f "$PGDATA/PG_VERSION" ]; then
        mkdir -p "$PGDATA" && chown postgres: "$PGDATA"
        runuser -u postgres -- "$PGBIN/initdb" -D "$PGDATA" -U postgres --auth-local=trust --auth-host=scram-sha-256 >/dev/null
    fi
    if ! runuser -u postgres -- "$PGBIN/pg_ctl" -D "$PGDATA" status >/dev/null; then
        runuser -u postgres -- "$PGBIN/pg_ctl" -D "$PGDATA" -w -l "$PGDATA/server.log" \
            -o "-c listen_addresses=127.0.0.1 -p $PG_PORT -c unix_socket_directories=$PGDATA" start >/dev/null
    fi
    local psql="runuser -u postgres -- psql -h $PGDATA -p $PG_PORT -U postgres -v ON_ERROR_STOP=1 -q"
    $psql -tc "SELECT 1 FROM pg_roles WHERE rolname = 'consumption'" | grep -q 1 ||
        $psql -c "CREATE ROLE consumption LOGIN PASSWORD 'consumption'"
    $psql -tc "SELECT 1 FROM pg_database WHERE datname = 'consumption'" | grep -q 1 ||
        $psql -c "CREATE DATABASE consumption OWNER consumption"
    PGPASSWORD=consumption psql -h 127.0.0.1 -p $PG_PORT -U consumption -d consumption -v ON_ERROR_STOP=1 -q \
        -f "$ROOT/db/schema.sql" -f "$ROOT/db/sample.sql" 2>&1 | grep -v 'NOTICE' || true
}

stop() {
    [ -f "$RUN/nginx.pid" ] && kill "$(cat "$RUN/nginx.pid")" 2>/dev/null || true
    [ -f "$RUN/fastcgi.pid" ] && kill "$(cat "$RUN/fastcgi.pid")" 2>/dev/null || true
    rm -f "$RUN/nginx.pid" "$RUN/fastcgi.pid"
    sleep 1
}

start() {
    db
    stop
    mkdir -p "$ROOT/src/App_Data"
    sed -e "s#@RUN@#$RUN#g" -e "s#@SRC@#$ROOT/src#g" -e "s#@HTTP_PORT@#$HTTP_PORT#g" -e "s#@FCGI_PORT@#$FCGI_PORT#g" \
        "$ROOT/conf/nginx.conf" > "$RUN/nginx.conf"
    setsid fastcgi-mono-server4 /applications=/:"$ROOT/src/" /socket=tcp:127.0.0.1:$FCGI_PORT \
        /logfile="$RUN/fastcgi.log" /loglevels=Standard > "$RUN/fastcgi.out" 2>&1 < /dev/null &
    echo $! > "$RUN/fastcgi.pid"
    nginx -e "$RUN/nginx-error.log" -c "$RUN/nginx.conf" -p "$RUN/"
    for _ in $(seq 1 60); do
        curl -sf -o /dev/null "http://127.0.0.1:$HTTP_PORT/SignIn.aspx" && break
        sleep 1
    done
    echo "Open http://127.0.0.1:$HTTP_PORT/Indent/Consumption.aspx (patient-wise: ?Type=P); sign in as U01 at outlet OU1."
}

test() {
    install
    build
    start
    dotnet build "$ROOT/tests/Tests.vbproj" -nologo -v q
    local runner
    runner=$(ls "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
    local status=0
    SITE_URL="http://127.0.0.1:$HTTP_PORT" mono "$runner" "$ROOT/tests/bin/Tests.dll" -noshadow -xml "$RUN/tests.xml" || status=$?
    grep -o "<assembly [^>]*>" "$RUN/tests.xml" | sed -E "s/.* passed=\"([0-9]+)\" failed=\"([0-9]+)\" skipped=\"([0-9]+)\".*/\1 passed, \2 failed, \3 skipped/"
    return $status
}

"${1:?usage: app.sh install|build|db|start|stop|test}"
