#!/usr/bin/env bash
# The database for the program, standing in for Microsoft SQL Server (which can't be had here):
# a local PostgreSQL cluster (Debian's binaries, data in .run/pgdata, 127.0.0.1 only, never a
# system service) and stubs/SqlServer, which speaks TDS at the port that FkHb.ini names
# ([DB] Server=127.0.0.1,PORT) and runs the program's T-SQL on that cluster.
#
# Usage: tools/db.sh [start]   build the stand-in if needed, start PostgreSQL and the stand-in
#                               when they are not running, wait until the TDS port answers
#        tools/db.sh reset     start as above, then drop and re-create the program's database
#                               from db/schema.sql + db/data.sql
#        tools/db.sh stop      stop the stand-in and PostgreSQL
#        tools/db.sh start-pg  start PostgreSQL only
#        tools/db.sh status    say what runs
#        tools/db.sh psql [...] open psql on the program's database (PostgreSQL's dialect)
#        tools/db.sh translate  read T-SQL on stdin, print what the stand-in runs on PostgreSQL
# Environment: FKHB_INI (settings file; default bin/FkHb.ini, else common/FkHb.ini),
#              FKHB_PGPORT (PostgreSQL's port, default 54329),
#              FKHB_SQL_TRACE=1 (log every batch), FKHB_RESET_LENIENT=1 (reset exits 0 even when
#              statements of db/*.sql failed; they are printed either way).
# Logs: .run/postgres.log, .run/sqlserver.log.
set -euo pipefail

ROOT="$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)"
RUN="$ROOT/.run"
PGPORT="${FKHB_PGPORT:-54329}"
STUB="$ROOT/stubs/SqlServer"
DLL="$STUB/bin/SqlServerStandin.dll"
mkdir -p "$RUN"

if [ -n "${FKHB_INI:-}" ]; then INI="$FKHB_INI"
elif [ -f "$ROOT/bin/FkHb.ini" ]; then INI="$ROOT/bin/FkHb.ini"
else INI="$ROOT/common/FkHb.ini"; fi

ini_value() { # ini_value KEY: the value of KEY in the [DB] section
  awk -F= -v key="$1" '
    /^[ \t]*\[/ { sect = toupper($0); gsub(/[ \t\r\[\]]/, "", sect); next }
    sect == "DB" && $0 !~ /^[ \t]*;/ {
      k = $1; gsub(/[ \t\r]/, "", k)
      if (toupper(k) == toupper(key)) { v = substr($0, index($0, "=") + 1); gsub(/^[ \t]+|[ \t\r]+$/, "", v); print v; exit }
    }' "$INI"
}
SERVER="$(ini_value Server)"
TDSPORT="${SERVER##*,}"
case "$TDSPORT" in ''|*[!0-9]*) TDSPORT=1433 ;; esac

log() { echo "db.sh: $*" >&2; }

# --- PostgreSQL ------------------------------------------------------------------------------
PGBIN=""
for d in $(ls -d /usr/lib/postgresql/*/bin 2>/dev/null | sort -V -r); do
  if [ -x "$d/initdb" ] && [ -x "$d/pg_ctl" ]; then PGBIN="$d"; break; fi
done
if [ -z "$PGBIN" ]; then
  log "PostgreSQL's server binaries are missing (Debian package postgresql: apt-get install postgresql)"
  exit 1
fi

# initdb and postgres refuse to run as root: as root, the cluster belongs to the 'postgres'
# system user (or to a user made for it); otherwise to whoever runs this.
PGUSER_OS=""
as_pg() { if [ -n "$PGUSER_OS" ]; then (cd / && runuser -u "$PGUSER_OS" -- "$@"); else "$@"; fi; }
if [ "$(id -u)" = 0 ]; then
  if id postgres >/dev/null 2>&1; then PGUSER_OS=postgres
  else
    id fkhbpg >/dev/null 2>&1 || useradd --system --no-create-home --shell /usr/sbin/nologin fkhbpg
    PGUSER_OS=fkhbpg
  fi
fi

# The data folder is .run/pgdata; where that user cannot reach it (a parent folder closed to
# others), it is a folder in /var/tmp named after this work tree, noted in .run/pgdata.path.
PGDATA="$RUN/pgdata"
if [ -n "$PGUSER_OS" ]; then
  chown "$PGUSER_OS" "$RUN" 2>/dev/null || true
  if ! as_pg test -w "$RUN"; then
    PGDATA="/var/tmp/fkhb-pgdata-$(echo -n "$ROOT" | md5sum | cut -c1-12)"
    echo "$PGDATA" > "$RUN/pgdata.path"
  fi
fi
PGLOG="$RUN/postgres.log"
[ -n "$PGUSER_OS" ] && { touch "$PGLOG"; chown "$PGUSER_OS" "$PGLOG"; }
if [ "$PGDATA" != "$RUN/pgdata" ] && ! as_pg test -w "$PGLOG"; then PGLOG="$PGDATA.log"; fi

pg_running() { "$PGBIN/pg_isready" -q -h 127.0.0.1 -p "$PGPORT" >/dev/null 2>&1; }

start_pg() {
  pg_running && return 0
  if [ ! -f "$PGDATA/PG_VERSION" ]; then
    log "creating the PostgreSQL cluster in $PGDATA"
    mkdir -p "$PGDATA"
    [ -n "$PGUSER_OS" ] && chown "$PGUSER_OS" "$PGDATA"
    chmod 700 "$PGDATA"
    as_pg "$PGBIN/initdb" -D "$PGDATA" -U postgres --auth=trust --encoding=UTF8 --locale=C.UTF-8 >"$RUN/initdb.log" 2>&1 \
      || as_pg "$PGBIN/initdb" -D "$PGDATA" -U postgres --auth=trust --encoding=UTF8 --locale=C >"$RUN/initdb.log" 2>&1 \
      || { cat "$RUN/initdb.log" >&2; exit 1; }
  fi
  # A stale postmaster.pid from a machine that was stopped would keep it down.
  if [ -f "$PGDATA/postmaster.pid" ]; then
    pid="$(head -1 "$PGDATA/postmaster.pid")"
    kill -0 "$pid" 2>/dev/null || rm -f "$PGDATA/postmaster.pid"
  fi
  as_pg "$PGBIN/pg_ctl" -D "$PGDATA" -l "$PGLOG" -w -t 60 \
    -o "-p $PGPORT -c listen_addresses=127.0.0.1 -c unix_socket_directories='' -c fsync=off -c synchronous_commit=off -c full_page_writes=off -c max_connections=200 -c deadlock_timeout=1s" \
    start >/dev/null 3>&- 4>&- 5>&- 6>&- 7>&- 8>&- 9>&- || { tail -20 "$PGLOG" >&2; exit 1; }
}

stop_pg() {
  [ -f "$PGDATA/PG_VERSION" ] || return 0
  as_pg "$PGBIN/pg_ctl" -D "$PGDATA" -m fast -w stop >/dev/null 2>&1 || true
}

# --- The stand-in ----------------------------------------------------------------------------
build_stub() {
  local need=0
  if [ ! -f "$DLL" ]; then need=1
  elif [ -n "$(find "$STUB" -maxdepth 1 \( -name '*.cs' -o -name '*.csproj' \) -newer "$DLL" -print -quit)" ]; then need=1; fi
  if [ "$need" = 1 ]; then
    log "building stubs/SqlServer"
    dotnet build "$STUB/SqlServerStandin.csproj" -nologo -v:q -clp:ErrorsOnly >"$RUN/build.log" 2>&1 \
      || { cat "$RUN/build.log" >&2; exit 1; }
  fi
}

stub_pid() { # the running stand-in's process id, or nothing
  [ -f "$RUN/sqlserver.pid" ] || return 0
  local pid; pid="$(cut -d' ' -f1 "$RUN/sqlserver.pid")"
  if [ -n "$pid" ] && kill -0 "$pid" 2>/dev/null && tr '\0' ' ' <"/proc/$pid/cmdline" 2>/dev/null | grep -q SqlServerStandin; then
    echo "$pid"
  fi
}

port_answers() { (exec 3<>"/dev/tcp/127.0.0.1/$TDSPORT") 2>/dev/null; }

stub_args=(--ini "$INI" --root "$ROOT" --pg-port "$PGPORT")

start_stub() {
  local pid stamp
  stamp="$(stat -c %Y "$DLL")"
  pid="$(stub_pid)"
  if [ -n "$pid" ]; then
    # Rebuilt since it started: restart it.
    if [ "$(cut -d' ' -f2 "$RUN/sqlserver.pid")" != "$stamp" ]; then
      log "restarting the stand-in (rebuilt)"
      kill "$pid" 2>/dev/null || true
      for _ in $(seq 50); do kill -0 "$pid" 2>/dev/null || break; sleep 0.1; done
      pid=""
    fi
  fi
  if [ -z "$pid" ]; then
    if port_answers; then log "port $TDSPORT is taken by another process"; exit 1; fi
    # The servers keep no descriptor of the caller (a flock held by whoever ran this script).
    setsid nohup dotnet "$DLL" "${stub_args[@]}" >>"$RUN/sqlserver.log" 2>&1 </dev/null 3>&- 4>&- 5>&- 6>&- 7>&- 8>&- 9>&- &
    echo "$! $stamp" >"$RUN/sqlserver.pid"
    pid=$!
  fi
  for _ in $(seq 600); do
    port_answers && return 0
    if ! kill -0 "$pid" 2>/dev/null; then log "the stand-in stopped; .run/sqlserver.log:"; tail -30 "$RUN/sqlserver.log" >&2; exit 1; fi
    sleep 0.1
  done
  log "the stand-in did not answer at 127.0.0.1:$TDSPORT within 60 s"; exit 1
}

stop_stub() {
  local pid; pid="$(stub_pid)"
  if [ -n "$pid" ]; then
    kill "$pid" 2>/dev/null || true
    for _ in $(seq 50); do kill -0 "$pid" 2>/dev/null || break; sleep 0.1; done
  fi
  rm -f "$RUN/sqlserver.pid"
}

start_all() {
  build_stub
  start_pg
  start_stub
}

cmd="${1:-start}"
[ $# -gt 0 ] && shift
case "$cmd" in
  start)
    exec 9>"$RUN/db.lock"; flock 9
    start_all ;;
  reset)
    exec 9>"$RUN/db.lock"; flock 9
    start_all
    dotnet "$DLL" "${stub_args[@]}" --reset ;;
  stop)
    exec 9>"$RUN/db.lock"; flock 9
    stop_stub; stop_pg ;;
  start-pg)
    exec 9>"$RUN/db.lock"; flock 9
    start_pg ;;
  status)
    if pg_running; then echo "PostgreSQL: running at 127.0.0.1:$PGPORT ($PGDATA)"; else echo "PostgreSQL: stopped"; fi
    pid="$(stub_pid)"
    if [ -n "$pid" ] && port_answers; then echo "stand-in: running at 127.0.0.1:$TDSPORT (pid $pid)"; else echo "stand-in: stopped"; fi ;;
  psql)
    db="$(ini_value Database | tr 'A-Z' 'a-z')"
    exec "$PGBIN/psql" -h 127.0.0.1 -p "$PGPORT" -U postgres -d "${db:-postgres}" "$@" ;;
  translate)
    build_stub
    exec dotnet "$DLL" --translate ;;
  *)
    sed -n "2,/^set -euo/p" "$0" | grep "^#" | sed "s/^# \{0,1\}//"; exit 2 ;;
esac
