#!/usr/bin/env bash
# cradle.sh - starts and stops the stand-in for the logger in its USB cradle, for running the
# program without the device.
#
#   bash stubs/cradle.sh start [logger options...]   (re)start; returns once the port is ready
#   bash stubs/cradle.sh stop                        stop both and remove the link
#
# socat makes a pty pair: the program's end is linked at /dev/ttyUSB0 (SerialPort.GetPortNames
# lists it), the other end is the stand-in's stdin/stdout (mono Logger.exe, stubs/logger). The link
# survives the program opening and closing the port again and again: socat keeps the pty's slave
# side open, and so does a holder process (sleep) that never reads from it. The program's mono
# process needs LD_PRELOAD=build/libptyshim.so (stubs/ptyshim.c) for the modem-line ioctls.
# The logger options are those of stubs/logger/Logger.vb (--firmware, --records, --state, ...).
#
# Environment: CRADLE_PORT  the link [/dev/ttyUSB0]
#              CRADLE_DIR   pids, logs and the start script [/tmp/cradle-ttyUSB0, after the link's
#                           name]; the stand-in's notes go to $CRADLE_DIR/logger.log
#              CRADLE_INI   the program's settings, pointed at the link on start
#                           [/usr/share/EVNOTRO/EVNOTRO/1.0.0/setting.ini]
#              LOGGER_EXE   the stand-in [build/Logger.exe beside this script or beside its folder]
set -u

here=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
port=${CRADLE_PORT:-/dev/ttyUSB0}
dir=${CRADLE_DIR:-/tmp/cradle-$(basename "$port")}

say() { echo "cradle: $*" >&2; }

find_exe() {
    local c
    for c in "${LOGGER_EXE:-}" "$here/../build/Logger.exe" "$here/build/Logger.exe" "$here/Logger.exe"; do
        if [ -n "$c" ] && [ -f "$c" ]; then
            echo "$(cd "$(dirname "$c")" && pwd)/$(basename "$c")"
            return 0
        fi
    done
    return 1
}

# Ends the process whose id is in $dir/$1.pid, if that id still runs the expected program ($2).
end_pid() {
    local f=$dir/$1.pid pid i
    [ -f "$f" ] || return 0
    pid=$(cat "$f" 2>/dev/null)
    rm -f "$f"
    [ -n "$pid" ] && [ -d "/proc/$pid" ] || return 0
    grep -q "$2" "/proc/$pid/cmdline" 2>/dev/null || return 0
    kill "$pid" 2>/dev/null
    for i in $(seq 1 40); do
        [ -d "/proc/$pid" ] || return 0
        grep -q "$2" "/proc/$pid/cmdline" 2>/dev/null || return 0
        sleep 0.05
    done
    kill -9 "$pid" 2>/dev/null
}

running() {
    local f=$dir/$1.pid pid
    [ -f "$f" ] || return 1
    pid=$(cat "$f" 2>/dev/null)
    [ -n "$pid" ] && [ -d "/proc/$pid" ] && grep -q "$2" "/proc/$pid/cmdline" 2>/dev/null
}

do_stop() {
    end_pid socat socat
    end_pid logger Logger
    end_pid holder sleep
    if [ -L "$port" ]; then
        rm -f "$port"
    fi
}

do_start() {
    local exe i
    if ! exe=$(find_exe); then
        say "Logger.exe not found; build it first (bash build.sh, or dotnet build stubs/logger/Logger.vbproj -o build)"
        return 1
    fi
    command -v socat >/dev/null || { say "socat is not installed"; return 1; }
    command -v mono >/dev/null || { say "mono is not installed"; return 1; }

    do_stop
    if [ -e "$port" ] || [ -L "$port" ]; then
        say "$port exists and is not our link; not touching it"
        return 1
    fi
    mkdir -p "$dir"
    : > "$dir/logger.log"
    : > "$dir/socat.log"

    # The stand-in's start script: keeps the caller's folder (for a relative --control FILE), notes
    # its own id, and becomes mono. Arguments are quoted here so that socat never parses them.
    {
        echo '#!/usr/bin/env bash'
        printf 'cd %q || exit 1\n' "$PWD"
        printf 'echo $$ > %q\n' "$dir/logger.pid"
        printf 'exec mono %q' "$exe"
        local a
        for a in "$@"; do printf ' %q' "$a"; done
        printf ' 2>>%q\n' "$dir/logger.log"
    } > "$dir/run-logger.sh"
    chmod +x "$dir/run-logger.sh"

    # socat in a session of its own, so that the caller's signals and exit leave it running.
    setsid bash -c 'echo $$ > "$1"; shift; exec "$@"' _ "$dir/socat.pid" \
        socat -d "PTY,link=$port,raw,echo=0" "EXEC:$dir/run-logger.sh" \
        </dev/null >>"$dir/socat.log" 2>&1 &

    for i in $(seq 1 200); do
        [ -L "$port" ] && [ -e "$port" ] && [ -f "$dir/logger.pid" ] && break
        if [ "$i" -gt 20 ] && ! running socat socat; then break; fi
        sleep 0.05
    done
    if ! [ -e "$port" ]; then
        say "socat did not make $port:"; cat "$dir/logger.log" "$dir/socat.log" >&2; do_stop; return 1
    fi

    # The holder keeps the pty's slave side open while the program has the port closed. It opens
    # the link before setsid, so that the pty cannot become its controlling terminal.
    setsid bash -c 'echo $$ > "$1"; exec sleep infinity' _ "$dir/holder.pid" \
        <"$port" >/dev/null 2>&1 &

    # Ready when the stand-in says so (mono takes a moment), or failed when it has gone.
    for i in $(seq 1 300); do
        if grep -q "logger: ready" "$dir/logger.log" 2>/dev/null && [ -f "$dir/holder.pid" ]; then
            say "ready: $port -> $(readlink "$port"), logger pid $(cat "$dir/logger.pid"), notes in $dir/logger.log"
            return 0
        fi
        if [ "$i" -gt 20 ] && { ! running socat socat || ! running logger Logger; }; then
            break
        fi
        sleep 0.05
    done
    say "the stand-in did not start:"
    cat "$dir/logger.log" "$dir/socat.log" >&2
    do_stop
    return 1
}

# Points the program's setting.ini at the link (manual search); its other keys stay as they are,
# and a new file gets the program's own defaults for them.
point_settings() {
    local ini=${CRADLE_INI:-/usr/share/EVNOTRO/EVNOTRO/1.0.0/setting.ini} kv
    mkdir -p "$(dirname "$ini")"
    [ -f "$ini" ] || printf '[Setting]\nDeviceName=USB Serial Port\nDeltaAirRun=0\nBaurate=1200\nBaurateCheck=0\n' > "$ini"
    for kv in HowPortSearch=1 "ComPort=$port"; do
        if grep -q "^${kv%%=*}=" "$ini"; then sed -i "s|^${kv%%=*}=.*|$kv|" "$ini"; else sed -i "/^\[Setting\]/a $kv" "$ini"; fi
    done
}

cmd=${1:-}
[ $# -gt 0 ] && shift
case "$cmd" in
    start) do_start "$@" && point_settings ;;
    stop) do_stop ;;
    *) echo "usage: bash $0 start [logger options...] | stop" >&2; exit 2 ;;
esac
