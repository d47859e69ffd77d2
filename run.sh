#!/usr/bin/env bash
# Builds and tests the programs, or starts one of them.
#   ./run.sh test      build everything and run all tests (under Xvfb)
#   ./run.sh journal   build and start the journal program from out/bin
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
        cd out/bin
        screen mono App_Main.exe
        ;;
    *)
        echo "usage: $0 test | journal" >&2
        exit 2
        ;;
esac
