#!/bin/bash
# Builds and serves ObneNia on http://127.0.0.1:$PORT/ (default 8080):
# PostgreSQL 15 (a cluster of its own, 127.0.0.1:5432), redis-server (127.0.0.1:6379), the
# stand-ins in stubs/ (mail 2525, WeChat API 8091, appointment API 8093, e-invoice 8094, GPS receiver 8095,
# EDI partners 8096; what they get in .run/<name>/),
# nginx in front of fastcgi-mono-server4 serving src/.
#   ./start.sh            build, start what is not running, restart the site, wait until it answers
#   ./start.sh stop       stop what it started (by the pid files)
#   ./start.sh reset-db   drop the database and load db/*.sql again
set -euo pipefail
ROOT=$(cd "$(dirname "$0")" && pwd)
RUN=$ROOT/.run
PORT=${PORT:-8080}
PGBIN=/usr/lib/postgresql/15/bin
PGDATA=${PGDATA:-/var/lib/postgresql/obnenia}
PGSOCK=/var/run/postgresql
export PGPASSWORD=obnenia
mkdir -p "$RUN"
# one start.sh at a time (-o: the servers it starts don't hold the lock)
[ "${OBNENIA_START_LOCKED:-}" = 1 ] || OBNENIA_START_LOCKED=1 exec flock -o "$RUN/start.lock" bash "$ROOT/start.sh" "$@"

alive() { [ -f "$1" ] && kill -0 "$(head -1 "$1")" 2>/dev/null; }
stop_pid() { # pidfile [signal]
    if alive "$1"; then
        local pid; pid=$(head -1 "$1"); kill "-${2:-TERM}" "$pid"
        for _ in $(seq 50); do kill -0 "$pid" 2>/dev/null || break; sleep 0.2; done
        kill -KILL "$pid" 2>/dev/null || true
    fi
    rm -f "$1"
}
as_pg() { runuser -u postgres -- "$@"; }
psql_admin() { as_pg psql -h "$PGSOCK" -p 5432 -U postgres -d postgres -v ON_ERROR_STOP=1 -qtA "$@"; }

build() {
    echo "build: src/ObneNia.vbproj"
    local out
    if ! out=$(cd "$ROOT/src" && flock /tmp/obnenia.build.lock dotnet build ObneNia.vbproj -nologo -v q -clp:NoSummary 2>&1); then
        echo "$out" | grep -E 'error' | sed "s#$ROOT/##" | sort -u | head -60 || true
        echo "build failed"; exit 1
    fi
}

pg_start() {
    if as_pg "$PGBIN/pg_ctl" -D "$PGDATA" status >/dev/null 2>&1; then return; fi
    if "$PGBIN/pg_isready" -q -h 127.0.0.1 -p 5432; then
        echo "port 5432 is taken by another PostgreSQL (Debian's? pg_ctlcluster 15 main stop)"; exit 1
    fi
    mkdir -p "$PGSOCK" && chown postgres:postgres "$PGSOCK"
    if [ ! -f "$PGDATA/PG_VERSION" ]; then
        echo "postgres: initdb $PGDATA"
        mkdir -p "$PGDATA" && chown postgres:postgres "$PGDATA" && chmod 700 "$PGDATA"
        as_pg "$PGBIN/initdb" -D "$PGDATA" -U postgres -E UTF8 --locale=C.UTF-8 \
            --auth-local=trust --auth-host=scram-sha-256 >/dev/null
        printf "listen_addresses = '127.0.0.1'\nport = 5432\nunix_socket_directories = '%s'\nsynchronous_commit = off\n" \
            "$PGSOCK" >> "$PGDATA/postgresql.conf"
    fi
    echo "postgres: start $PGDATA"
    as_pg "$PGBIN/pg_ctl" -D "$PGDATA" -l "$PGDATA/server.log" -w start >/dev/null
}

db_load() { # creates role and database obnenia and loads db/*.sql, when the database is missing
    psql_admin -c "DO \$\$ BEGIN IF NOT EXISTS (SELECT FROM pg_roles WHERE rolname = 'obnenia') THEN
        CREATE ROLE obnenia LOGIN SUPERUSER PASSWORD 'obnenia'; END IF; END \$\$;"
    if [ "$(psql_admin -c "SELECT 1 FROM pg_database WHERE datname = 'obnenia'")" = 1 ]; then return; fi
    psql_admin -c "CREATE DATABASE obnenia OWNER obnenia"
    local f
    for f in "$ROOT"/db/*.sql; do
        [ -f "$f" ] || continue
        echo "db: load ${f#$ROOT/}"
        if ! PGOPTIONS="-c client_min_messages=warning" psql -h 127.0.0.1 -p 5432 -U obnenia -d obnenia -v ON_ERROR_STOP=1 -q -f "$f" >/dev/null; then
            psql_admin -c "DROP DATABASE obnenia"; echo "db: ${f#$ROOT/} failed; database dropped"; exit 1
        fi
    done
}

redis_start() { # the real redis-server, with the password that src/Redis.vb names
    if alive "$RUN/redis.pid" || redis-cli -a REDIS_PASSWORD --no-auth-warning ping >/dev/null 2>&1; then return; fi
    redis-server --bind 127.0.0.1 --port 6379 --requirepass REDIS_PASSWORD --daemonize yes \
        --pidfile "$RUN/redis.pid" --dir "$RUN" --save '' --logfile "$RUN/redis.log"
}

stubs_start() { # the stand-ins the pages reach through web.config: mail (SmtpSink), WeChat API, appointment API, e-invoice, GPS receiver, and the EDI partners (through the EDI types of the seed);
    local name port # each keeps what it receives in .run/<name>/
    for name in SmtpSink:2525 WeiXin:8091 Appointment:8093 EInvoice:8094 GPSRecv:8095 EDIPartner:8096; do
        port=${name#*:}; name=${name%:*}
        alive "$RUN/$name.pid" && continue
        (cd "$ROOT" && flock /tmp/obnenia.build.lock dotnet build "stubs/$name/$name.vbproj" -nologo -v q -o "$RUN/bin-$name" >/dev/null)
        nohup dotnet "$RUN/bin-$name/$name.dll" "$port" "$RUN/$name" </dev/null >"$RUN/$name.log" 2>&1 &
        echo $! > "$RUN/$name.pid"
    done
}

site_start() {
    stop_pid "$RUN/fastcgi.pid"
    rm -f "$RUN/fastcgi.sock"
    MONO_IOMAP=all nohup fastcgi-mono-server4 /applications=/:"$ROOT/src" /socket=unix:"$RUN/fastcgi.sock" \
        /logfile="$RUN/fastcgi.log" </dev/null >"$RUN/fastcgi.out" 2>&1 &
    echo $! > "$RUN/fastcgi.pid"
    sed -e "s#@PORT@#$PORT#g" -e "s#@SRC@#$ROOT/src#g" -e "s#@RUN@#$RUN#g" -e "s#@ROOT@#$ROOT#g" \
        "$ROOT/conf/nginx.conf" > "$RUN/nginx.conf"
    if alive "$RUN/nginx.pid"; then kill -HUP "$(cat "$RUN/nginx.pid")"; else nginx -p "$RUN" -c "$RUN/nginx.conf"; fi
    local code=000
    for _ in $(seq 180); do
        code=$(curl -s -o /dev/null -w '%{http_code}' -m 120 "http://127.0.0.1:$PORT/Login.aspx" || true)
        case $code in 000|502|503|504) sleep 1 ;; *) break ;; esac
    done
    echo "site: http://127.0.0.1:$PORT/ (HTTP $code)"
    case $code in 000|502|503|504) echo "site does not answer; see $RUN/fastcgi.out"; exit 1 ;; esac
}

stop_all() {
    stop_pid "$RUN/fastcgi.pid"; rm -f "$RUN/fastcgi.sock"
    stop_pid "$RUN/nginx.pid" QUIT
    stop_pid "$RUN/redis.pid"
    for p in SmtpSink WeiXin Appointment EInvoice GPSRecv EDIPartner; do stop_pid "$RUN/$p.pid"; done
    if as_pg "$PGBIN/pg_ctl" -D "$PGDATA" status >/dev/null 2>&1; then
        as_pg "$PGBIN/pg_ctl" -D "$PGDATA" -m fast -w stop >/dev/null
    fi
    echo "stopped"
}

case ${1:-start} in
    stop) stop_all ;;
    reset-db)
        pg_start
        psql_admin -c "DROP DATABASE IF EXISTS obnenia WITH (FORCE)"
        db_load
        if alive "$RUN/fastcgi.pid"; then site_start; fi ;;
    start) build; pg_start; db_load; redis_start; stubs_start; site_start ;;
    *) echo "usage: $0 [start|stop|reset-db]"; exit 2 ;;
esac
