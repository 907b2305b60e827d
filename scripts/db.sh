#!/bin/sh
# Local MariaDB server for DordeRo (development, tests).
#   scripts/db.sh start   start the server on 127.0.0.1:3310 (data in .run/mariadb), create the dordero login
#   scripts/db.sh load    drop and recreate the four databases and load src/Database/*.sql in name order
#   scripts/db.sh stop    stop the server
# DB_PORT names another port (default 3310).
# Each step can be repeated.
set -eu

ROOT=$(cd "$(dirname "$0")/.." && pwd)
RUN="$ROOT/.run"
DATA="$RUN/mariadb"
SOCK="$RUN/mariadb.sock"
PIDFILE="$RUN/mariadb.pid"
LOG="$RUN/mariadb.log"
PORT=${DB_PORT:-3310}
DATABASES="DordeRo DordeRoClub DwellInn DordeRoMIS"

find_server() {
    for b in mariadbd mysqld; do
        if command -v "$b" >/dev/null 2>&1; then command -v "$b"; return 0; fi
        if [ -x "/usr/sbin/$b" ]; then echo "/usr/sbin/$b"; return 0; fi
    done
    echo "db.sh: mariadbd not found (install mariadb-server)" >&2
    exit 1
}

client() {
    mariadb --no-defaults --protocol=socket --socket="$SOCK" -u root "$@"
}

running() {
    [ -S "$SOCK" ] && mariadb-admin --no-defaults --protocol=socket --socket="$SOCK" -u root ping >/dev/null 2>&1
}

start() {
    mkdir -p "$RUN"
    if running; then
        echo "MariaDB already running on 127.0.0.1:$PORT"
    else
        SERVER=$(find_server)
        if [ ! -d "$DATA/mysql" ]; then
            mkdir -p "$DATA"
            mariadb-install-db --no-defaults --user=root --datadir="$DATA" \
                --auth-root-authentication-method=socket --skip-test-db >"$RUN/install.log" 2>&1 \
                || { cat "$RUN/install.log" >&2; exit 1; }
        fi
        rm -f "$SOCK"
        # setsid: the server outlives the shell (and process group) that started it.
        setsid "$SERVER" --no-defaults --user=root --datadir="$DATA" --socket="$SOCK" --pid-file="$PIDFILE" \
            --log-error="$LOG" --bind-address=127.0.0.1 --port=$PORT \
            --character-set-server=utf8mb4 --collation-server=utf8mb4_general_ci \
            --skip-name-resolve --max-allowed-packet=64M >/dev/null 2>&1 &
        i=0
        until running; do
            i=$((i + 1))
            if [ $i -gt 60 ]; then
                echo "db.sh: MariaDB did not answer within 30 s; see $LOG" >&2
                tail -20 "$LOG" >&2 || true
                exit 1
            fi
            sleep 0.5
        done
        echo "MariaDB started on 127.0.0.1:$PORT (data $DATA)"
    fi
    client <<'SQL'
CREATE USER IF NOT EXISTS 'dordero'@'127.0.0.1' IDENTIFIED BY 'dordero';
CREATE USER IF NOT EXISTS 'dordero'@'localhost' IDENTIFIED BY 'dordero';
GRANT ALL PRIVILEGES ON *.* TO 'dordero'@'127.0.0.1';
GRANT ALL PRIVILEGES ON *.* TO 'dordero'@'localhost';
FLUSH PRIVILEGES;
SQL
}

load() {
    running || start
    for d in $DATABASES; do
        client -e "DROP DATABASE IF EXISTS \`$d\`"
    done
    for f in "$ROOT"/src/Database/*.sql; do
        [ -e "$f" ] || continue
        echo "loading $(basename "$f")"
        client --default-character-set=utf8mb4 <"$f"
    done
}

stop() {
    if running; then
        mariadb-admin --no-defaults --protocol=socket --socket="$SOCK" -u root shutdown
        echo "MariaDB stopped"
    elif [ -f "$PIDFILE" ] && kill -0 "$(cat "$PIDFILE")" 2>/dev/null; then
        kill "$(cat "$PIDFILE")"
        echo "MariaDB stopped"
    else
        echo "MariaDB not running"
    fi
}

case "${1:-}" in
    start) start ;;
    load) load ;;
    stop) stop ;;
    *) echo "usage: $0 start|load|stop" >&2; exit 2 ;;
esac
