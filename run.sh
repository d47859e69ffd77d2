#!/usr/bin/env bash
# Builds and tests the programs, or starts one of them.
#   ./run.sh test      build everything and run all tests (under Xvfb)
#   ./run.sh journal   build and start the journal program from out/bin (and the licence stand-in)
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all

build() {
    dotnet build tests/Tests.vbproj -nologo -v quiet
}

# The program's data folder is out/: a fresh install gets the base database there.
layout() {
    [ -f out/BUCKSPY.db ] || sqlite3 out/BUCKSPY.db < db/base.sql
}

# The licence service stand-in (stubs/licence_service.py) on 127.0.0.1:$LICENCE_PORT, started in
# the background unless it already answers there; the settings file gets its address when it has
# no LICENCE_SERVICE_URL.
licence() {
    local port="${LICENCE_PORT:-8642}" ini=out/App_Main.exe.ini
    if ! (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null; then
        nohup python3 stubs/licence_service.py "$port" > out/licence_service.log 2>&1 &
        for _ in 1 2 3 4 5 6 7 8 9 10; do
            (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null && break
            sleep 0.5
        done
    fi
    if ! grep -qi "^LICENCE_SERVICE_URL=" "$ini" 2>/dev/null; then
        if grep -qi "^\[appsettings\]" "$ini" 2>/dev/null; then
            sed -i "/^\[appsettings\]/I a LICENCE_SERVICE_URL=http://127.0.0.1:$port/" "$ini"
        else
            printf '[appsettings]\nLICENCE_SERVICE_URL=http://127.0.0.1:%s/\n' "$port" >> "$ini"
        fi
    fi
}

# Without a screen, the program runs on a virtual one.
screen() {
    if [ -n "${DISPLAY:-}" ]; then "$@"; else xvfb-run -a -s "-screen 0 1280x1024x24" "$@"; fi
}

case "${1:-}" in
    test)
        build
        cd out/test/bin
        xvfb-run -a mono xunit.console.exe Tests.dll -parallel none
        ;;
    journal)
        build
        layout
        licence
        cd out/bin
        screen mono App_Main.exe
        ;;
    *)
        echo "usage: $0 test | journal" >&2
        exit 2
        ;;
esac
