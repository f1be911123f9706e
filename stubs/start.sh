#!/usr/bin/env bash
# Start command for ContactPro under Mono (run from the repo root: bash stubs/start.sh [args]).
#
# 1. builds the program (src/) and the outside-servers stand-in (stubs/web) with dotnet;
# 2. creates the database where it is missing, as an installer would: the program opens
#    ApplicationData/ContactPro.dat, which Mono puts at ${XDG_CONFIG_HOME:-$HOME/.config};
#    it is loaded from src/ContactPro.sql with the sqlite3 command (Debian package sqlite3);
# 3. starts the stand-in for the outside servers (stubs/web) on a free port unless one is
#    already running, and points the program at it through http_proxy; the sample sites record
#    each form post in ${XDG_STATE_HOME:-$HOME/.local/state}/contactpro/web-posts.txt;
# 4. puts stubs/bin first on PATH (xdg-open: stand-in for the default browser, which the
#    program's Process.Start(url) runs through stubs/Process.vb; it records URLs in
#    ${XDG_OPEN_LOG:-$HOME/xdg-open.log});
# 5. runs mono src/bin/Release/net48/ContactPro.exe with the given arguments, and stops the
#    stand-in when the program exits (only if this script started it).
#
# DISPLAY is used as set (e.g. Xvfb :99 with DISPLAY=:99).
# Environment: CONTACTPRO_WEB_PORT  first port to try for the stand-in (default 8089)
#              CONTACTPRO_NO_BUILD=1  skip the dotnet builds

set -u

ROOT="$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)"
cd "$ROOT" || exit 1

EXE="$ROOT/src/bin/Release/net48/ContactPro.exe"
WEB_EXE="$ROOT/stubs/web/bin/Release/net48/Web.exe"
CACHE_DIR="${XDG_CACHE_HOME:-$HOME/.cache}/contactpro"
STATE_DIR="${XDG_STATE_HOME:-$HOME/.local/state}/contactpro"
WEB_RUN="$CACHE_DIR/web.run"         # "PID PORT" of the stand-in this machine's user runs
WEB_LOG="$CACHE_DIR/web.log"         # its request log
WEB_STATE="$STATE_DIR/web-logins.txt" # last sign-in day per user (first of a day: Reset:Yes)
WEB_POSTS="$STATE_DIR/web-posts.txt"  # the sample sites' form posts, one a line
CONFIG_DIR="${XDG_CONFIG_HOME:-$HOME/.config}"
DB="$CONFIG_DIR/ContactPro.dat"
SQL="$ROOT/src/ContactPro.sql"

say() { echo "start.sh: $*" >&2; }

# --- 1. build -------------------------------------------------------------------------
if [ "${CONTACTPRO_NO_BUILD:-}" != "1" ]; then
    say "building src/WindowsApplication1.vbproj"
    if ! dotnet build src/WindowsApplication1.vbproj -c Release -nologo -v:q; then
        say "WARNING: the program's build failed; running the last build if there is one"
    fi
    say "building stubs/web/Web.vbproj"
    if ! dotnet build stubs/web/Web.vbproj -c Release -nologo -v:q; then
        say "WARNING: the web stand-in's build failed"
    fi
fi
if [ ! -f "$EXE" ]; then say "no program to run: $EXE is missing"; exit 1; fi
if [ ! -f "$WEB_EXE" ]; then say "no web stand-in: $WEB_EXE is missing"; exit 1; fi

# --- 2. database ----------------------------------------------------------------------
if [ ! -f "$DB" ]; then
    if ! command -v sqlite3 >/dev/null 2>&1; then
        say "sqlite3 is needed to create $DB (apt-get install sqlite3)"; exit 1
    fi
    if [ ! -f "$SQL" ]; then say "cannot create $DB: $SQL is missing"; exit 1; fi
    mkdir -p "$CONFIG_DIR"
    tmp="$DB.new.$$"
    rm -f "$tmp"
    if sqlite3 -bail "$tmp" < "$SQL"; then
        mv "$tmp" "$DB"
        say "created $DB from src/ContactPro.sql"
    else
        rm -f "$tmp"; say "loading $SQL failed"; exit 1
    fi
fi

# --- 3. web stand-in ------------------------------------------------------------------
# Something listens on 127.0.0.1:$1?
port_busy() { timeout 2 bash -c "exec 3<>/dev/tcp/127.0.0.1/$1" 2>/dev/null; }
# The stand-in answers on $1? (each of its answers carries X-Stand-In: ContactPro-Web)
web_probe() {
    timeout 3 bash -c "exec 3<>/dev/tcp/127.0.0.1/$1 || exit 1
        printf 'GET http://stand-in.probe/ HTTP/1.0\r\n\r\n' >&3
        grep -q 'X-Stand-In: ContactPro-Web' <&3" 2>/dev/null
}

WEB_PID=""      # set only when this script started the stand-in
WEB_PORT=""
if [ -f "$WEB_RUN" ]; then
    read -r run_pid run_port < "$WEB_RUN" || true
    if [ -n "${run_pid:-}" ] && kill -0 "$run_pid" 2>/dev/null && web_probe "${run_port:-0}"; then
        WEB_PORT="$run_port"
        say "web stand-in already running (pid $run_pid, port $WEB_PORT)"
    fi
fi
if [ -z "$WEB_PORT" ] && [ -n "${CONTACTPRO_WEB_PORT:-}" ] && web_probe "$CONTACTPRO_WEB_PORT"; then
    WEB_PORT="$CONTACTPRO_WEB_PORT"
    say "web stand-in already running on port $WEB_PORT"
fi

stop_web() {
    if [ -n "$WEB_PID" ] && kill -0 "$WEB_PID" 2>/dev/null; then
        kill "$WEB_PID" 2>/dev/null
        wait "$WEB_PID" 2>/dev/null
        say "stopped web stand-in (pid $WEB_PID)"
    fi
    if [ -n "$WEB_PID" ]; then rm -f "$WEB_RUN"; fi
}

if [ -z "$WEB_PORT" ]; then
    mkdir -p "$CACHE_DIR" "$STATE_DIR"
    port="${CONTACTPRO_WEB_PORT:-8089}"
    last=$((port + 100))
    while [ "$port" -le "$last" ]; do
        if port_busy "$port"; then port=$((port + 1)); continue; fi
        mono "$WEB_EXE" "$port" "$ROOT/stubs/web/data" "$WEB_STATE" "$WEB_POSTS" >> "$WEB_LOG" 2>&1 &
        pid=$!
        for _ in $(seq 1 60); do
            if web_probe "$port"; then WEB_PID="$pid"; break; fi
            kill -0 "$pid" 2>/dev/null || break   # exited: port taken meanwhile, try the next
            sleep 0.25
        done
        if [ -n "$WEB_PID" ]; then break; fi
        kill "$pid" 2>/dev/null; wait "$pid" 2>/dev/null
        port=$((port + 1))
    done
    if [ -z "$WEB_PID" ]; then say "could not start the web stand-in (see $WEB_LOG)"; exit 1; fi
    WEB_PORT="$port"
    echo "$WEB_PID $WEB_PORT" > "$WEB_RUN"
    trap stop_web EXIT
    say "web stand-in started (pid $WEB_PID, port $WEB_PORT, log $WEB_LOG)"
fi

# --- 4. environment -------------------------------------------------------------------
export http_proxy="http://127.0.0.1:$WEB_PORT/"
export HTTP_PROXY="$http_proxy"
export no_proxy=
export NO_PROXY=
export PATH="$ROOT/stubs/bin:$PATH"
export MONO_IOMAP=all
[ -n "${DISPLAY:-}" ] || say "WARNING: DISPLAY is not set"

# --- 5. run ---------------------------------------------------------------------------
say "running $EXE (database $DB, proxy $http_proxy)"
# In the background and waited for, so that a TERM or INT to this script ends the program
# and the stand-in at once.
APP_PID=""
stop_app() { [ -n "$APP_PID" ] && kill -TERM "$APP_PID" 2>/dev/null; exit "$1"; }
trap 'stop_app 130' INT
trap 'stop_app 143' TERM
mono "$EXE" "$@" &
APP_PID=$!
wait "$APP_PID"
rc=$?
APP_PID=""
exit $rc
