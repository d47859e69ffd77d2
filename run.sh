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

# Printing (the report viewer's preview and Print) needs a printer: CUPS with the PDF printer of
# printer-driver-cups-pdf, which writes each job as a PDF file into ~/PDF. Made the default printer
# only where there is none.
printer() {
    pgrep -x cupsd >/dev/null || cupsd
    lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null
    lpstat -d 2>/dev/null | grep -q "destination:" || lpadmin -d PDF
}

# Without a screen, the program runs on a virtual one.
screen() {
    if [ -n "${DISPLAY:-}" ]; then "$@"; else xvfb-run -a -s "-screen 0 1280x1024x24" "$@"; fi
}

case "${1:-}" in
    test)
        build
        printer
        cd out/test/bin
        xvfb-run -a mono xunit.console.exe Tests.dll -parallel none
        ;;
    journal)
        build
        layout
        printer
        cd out/bin
        screen mono App_Main.exe
        ;;
    *)
        echo "usage: $0 test | journal" >&2
        exit 2
        ;;
esac
