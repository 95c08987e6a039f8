# Services the program needs, for bash scripts to source:
#   services_up    PostgreSQL 15 (Debian's postgresql) with the database `peace`, stubs/SqlServer/tsql.sql and
#                  db/*.sql loaded, and the SQL Server stand-in on 127.0.0.1:${PEACE_PORT:-14330}
#                  and CUPS with cups-pdf as the default printer (a print ends as a PDF in ~/PDF)
#   services_down  stops what services_up started in this shell, nothing else
# Works as root without standard input (CI). Needs: apt-get install -y postgresql cups cups-pdf; the dotnet SDK.

PEACE_ROOT="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
PEACE_PORT="${PEACE_PORT:-14330}"
PEACE_STARTED_PG="${PEACE_STARTED_PG:-}"
PEACE_STANDIN_PID="${PEACE_STANDIN_PID:-}"
PEACE_STARTED_CUPS="${PEACE_STARTED_CUPS:-}"
PEACE_SQLSERVER_LOG="${TMPDIR:-/tmp}/peace-sqlserver-$PEACE_PORT.log"

_peace_listening() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }

_peace_psql() { PGPASSWORD=postgres PGOPTIONS='--client-min-messages=warning' psql -h 127.0.0.1 -U postgres -v ON_ERROR_STOP=1 -qAt "$@" </dev/null; }

services_up() {
    # the PDF printer
    if ! lpstat -r 2>/dev/null | grep -q "is running"; then
        cupsd || return 1
        PEACE_STARTED_CUPS=1
        for i in $(seq 60); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.5; done
    fi
    if ! lpstat -d 2>/dev/null | grep -q ': PDF$'; then
        lpadmin -p PDF -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd -E 2>/dev/null && lpadmin -d PDF || return 1
    fi
    # PostgreSQL
    if ! pg_ctlcluster 15 main status >/dev/null 2>&1; then
        pg_ctlcluster 15 main start || return 1
        PEACE_STARTED_PG=1
    fi
    local i
    for i in $(seq 60); do pg_isready -q -h 127.0.0.1 && break; sleep 0.5; done
    # root can't sign in as postgres over TCP without a password
    su postgres -c "cd / && psql -qAt -c \"ALTER USER postgres PASSWORD 'postgres'\"" </dev/null >/dev/null || return 1
    if [ -z "$(_peace_psql -d postgres -c "SELECT 1 FROM pg_database WHERE datname = 'peace'")" ]; then
        _peace_psql -d postgres -c "CREATE DATABASE peace ENCODING 'UTF8' TEMPLATE template0" || return 1
    fi
    local f
    while IFS= read -r f; do
        [ -f "$f" ] || continue
        _peace_psql -d peace -f "$f" || { echo "services_up: loading $f failed" >&2; return 1; }
    done < <(echo "$PEACE_ROOT/stubs/SqlServer/tsql.sql"; printf '%s\n' "$PEACE_ROOT"/db/*.sql | LC_ALL=C sort)

    # SQL Server stand-in
    if ! _peace_listening "$PEACE_PORT"; then
        local proj="$PEACE_ROOT/stubs/SqlServer"
        DOTNET_NOLOGO=1 DOTNET_CLI_TELEMETRY_OPTOUT=1 dotnet build "$proj/SqlServer.vbproj" -c Release -nologo -v q \
            >"$PEACE_SQLSERVER_LOG" 2>&1 || { cat "$PEACE_SQLSERVER_LOG" >&2; return 1; }
        nohup dotnet "$proj/bin/Release/net10.0/SqlServer.dll" "$PEACE_PORT" >"$PEACE_SQLSERVER_LOG" 2>&1 </dev/null &
        PEACE_STANDIN_PID=$!
        for i in $(seq 120); do
            _peace_listening "$PEACE_PORT" && return 0
            kill -0 "$PEACE_STANDIN_PID" 2>/dev/null || break
            sleep 0.5
        done
        echo "services_up: the SQL Server stand-in did not start:" >&2
        cat "$PEACE_SQLSERVER_LOG" >&2
        return 1
    fi
}

services_down() {
    if [ -n "$PEACE_STANDIN_PID" ] && kill -0 "$PEACE_STANDIN_PID" 2>/dev/null; then
        kill "$PEACE_STANDIN_PID"
        while kill -0 "$PEACE_STANDIN_PID" 2>/dev/null; do sleep 0.2; done
    fi
    PEACE_STANDIN_PID=
    if [ -n "$PEACE_STARTED_PG" ]; then pg_ctlcluster 15 main stop; fi
    PEACE_STARTED_PG=
    if [ -n "$PEACE_STARTED_CUPS" ]; then pkill -x cupsd; fi
    PEACE_STARTED_CUPS=
}
