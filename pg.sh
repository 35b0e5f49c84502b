#!/usr/bin/env bash
# Starts the PostgreSQL that the program uses and loads its two databases.
#
#   ./pg.sh           start the server if nothing answers on 127.0.0.1:5432, then create the
#                     role ap7 and the databases BKSQL and BK35MENU when they are missing
#                     (and the head office's BHQ and the member system's Switch, with their logins)
#   ./pg.sh --reset   the same, but drop and reload the databases
#
# The cluster lives in $VELROREN_PGDIR (default /var/tmp/velroren-pg) and runs as the
# postgres system user when this script runs as root. Shared by .ci/run and the README.
set -euo pipefail

HOST=127.0.0.1
PORT=5432
ROLE=ap7
ROLE_PWD=ap7
DATABASES=(BKSQL BK35MENU)
# The head office's database (vouchers and member points, param TKHost) and the member system's
# (bmDRADAVEX's lookups), from DAT/BHQ.sql and DAT/Switch.sql; BHQ is opened with the two logins
# that fmTK2.vb and bmTKPoint.vb name.
HQ_DATABASES=(BHQ Switch)
HQ_LOGINS=("db_user:db_password" "IDSA:YOUR_PASSWORD")

ROOT="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
PGDIR="${VELROREN_PGDIR:-/var/tmp/velroren-pg}"
DATA="$PGDIR/data"
SOCK="$PGDIR/run"
LOG="$PGDIR/postgresql.log"

RESET=0
for arg in "$@"; do
    case "$arg" in
        --reset) RESET=1 ;;
        *) echo "pg.sh: unknown argument: $arg" >&2; exit 2 ;;
    esac
done

die() { echo "pg.sh: $*" >&2; exit 1; }

BIN="$(ls -d /usr/lib/postgresql/*/bin 2>/dev/null | sort -V | tail -n 1 || true)"
[ -n "$BIN" ] && [ -x "$BIN/initdb" ] || die "no PostgreSQL binaries under /usr/lib/postgresql/*/bin (apt-get install postgresql postgresql-contrib)"

# PostgreSQL refuses to run as root, so root hands the server to the postgres user.
if [ "$(id -u)" = 0 ]; then
    id postgres >/dev/null 2>&1 || die "the postgres system user is missing"
    OWNER=postgres
    as_owner() { runuser -u postgres -- "$@"; }
else
    OWNER="$(id -un)"
    as_owner() { "$@"; }
fi

ready() { "$BIN/pg_isready" -q -h "$HOST" -p "$PORT"; }

# ---------------------------------------------------------------- server
if ready; then
    echo "pg.sh: a server already answers on $HOST:$PORT; leaving it as it is"
else
    if [ ! -s "$DATA/PG_VERSION" ]; then
        echo "pg.sh: initialising a cluster in $DATA"
        mkdir -p "$PGDIR"
        chown "$OWNER" "$PGDIR"
        chmod 700 "$PGDIR"
        as_owner mkdir -p "$DATA" "$SOCK"
        as_owner "$BIN/initdb" -D "$DATA" -U postgres -E UTF8 --locale=C.UTF-8 \
            --auth-local=trust --auth-host=scram-sha-256 >/dev/null
        as_owner tee -a "$DATA/postgresql.conf" >/dev/null <<EOF

# velroren pg.sh
listen_addresses = '$HOST'
port = $PORT
unix_socket_directories = '$SOCK'
EOF
    fi
    as_owner mkdir -p "$SOCK"
    echo "pg.sh: starting the server (log: $LOG)"
    as_owner "$BIN/pg_ctl" -D "$DATA" -l "$LOG" -w -t 60 start >/dev/null \
        || { tail -n 20 "$LOG" >&2 || true; die "the server did not start"; }
    ready || die "the server started but does not answer on $HOST:$PORT"
fi

# ---------------------------------------------------------------- already loaded?
ap7_psql() { PGPASSWORD="$ROLE_PWD" "$BIN/psql" -X -q -v ON_ERROR_STOP=1 "host=$HOST port=$PORT dbname=$1 user=$ROLE" "${@:2}"; }
if [ "$RESET" = 0 ]; then
    loaded=1
    for db in "${DATABASES[@]}"; do
        ap7_psql "$db" -At -c 'select 1 from xxparam limit 1' >/dev/null 2>&1 || loaded=0
    done
    for db in "${HQ_DATABASES[@]}"; do
        ap7_psql "$db" -At -c 'select 1' >/dev/null 2>&1 || loaded=0
    done
    if [ "$loaded" = 1 ]; then
        echo "pg.sh: ready: host=$HOST port=$PORT user=$ROLE databases ${DATABASES[*]} ${HQ_DATABASES[*]}"
        exit 0
    fi
fi

# ---------------------------------------------------------------- superuser connection
# Our own cluster answers on its socket folder; a server started elsewhere is tried on the
# Debian socket as postgres, then over TCP as $PGADMIN_USER (password from $PGPASSWORD).
ADMIN=()
try_admin() { "$@" -X -q -At -c 'select 1' >/dev/null 2>&1 && ADMIN=("$@"); }
try_admin "$BIN/psql" -h "$SOCK" -p "$PORT" -U postgres -d postgres \
    || try_admin as_owner "$BIN/psql" -h /var/run/postgresql -p "$PORT" -d postgres \
    || try_admin "$BIN/psql" -h "$HOST" -p "$PORT" -U "${PGADMIN_USER:-postgres}" -d postgres \
    || die "cannot connect to $HOST:$PORT as a superuser"
admin() { "${ADMIN[@]}" -X -q -At -v ON_ERROR_STOP=1 "$@"; }

# ---------------------------------------------------------------- role and databases
if [ -z "$(admin -c "select 1 from pg_roles where rolname = '$ROLE'")" ]; then
    echo "pg.sh: creating role $ROLE"
    admin -c "create role $ROLE login password '$ROLE_PWD'"
fi
for login in "${HQ_LOGINS[@]}"; do
    if [ -z "$(admin -c "select 1 from pg_roles where rolname = '${login%%:*}'")" ]; then
        echo "pg.sh: creating role ${login%%:*}"
        admin -c "create role \"${login%%:*}\" login password '${login#*:}'"
    fi
done

# The program connects as ap7, so ap7 owns everything the file creates.
load() { ap7_psql "$1" --single-transaction -f "$2" >/dev/null; }

for db in "${DATABASES[@]}" "${HQ_DATABASES[@]}"; do
    sql="$ROOT/DAT/$db.sql"
    [ -f "$sql" ] || die "missing $sql"
    # Npgsql does not fold DATABASE=BKSQL to lower case, so the names are created quoted.
    if [ "$RESET" = 1 ]; then
        echo "pg.sh: dropping database $db"
        admin -c "drop database if exists \"$db\" with (force)"
    fi
    if [ -z "$(admin -c "select 1 from pg_database where datname = '$db'")" ]; then
        echo "pg.sh: creating database $db from DAT/$db.sql"
        admin -c "create database \"$db\" owner $ROLE encoding 'UTF8' template template0"
        if ! load "$db" "$sql"; then
            admin -c "drop database if exists \"$db\" with (force)" || true
            die "loading DAT/$db.sql into $db failed"
        fi
    fi
done

echo "pg.sh: ready: host=$HOST port=$PORT user=$ROLE databases ${DATABASES[*]} ${HQ_DATABASES[*]}"
