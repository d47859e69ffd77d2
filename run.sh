#!/usr/bin/env bash
# Builds and tests the programs, or starts one of them.
#   ./run.sh test      build everything and run all tests (under Xvfb)
#   ./run.sh journal   build and start the journal program from out/bin (and the licence stand-in)
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all

# Beside each App_Main.exe: the user32 stand-in, and a Mono launcher named App_Main (a link to, or
# a copy of, Mono itself). Mono names another process after its executable file, so started
# through the launcher the program has the process name it has on Windows, which the check for a
# copy already running (StartModule.IsApplicationOpen) looks for.
build() {
    dotnet build tests/Tests.vbproj -nologo -v quiet
    local mono_binary
    mono_binary=$(readlink -f "$(command -v mono)")
    for bin in out/bin out/test/bin; do
        gcc -shared -fPIC -O2 -o $bin/libuser32.so stubs/user32/user32.c -lX11
        [ -x $bin/App_Main ] || ln "$mono_binary" $bin/App_Main 2>/dev/null || cp "$mono_binary" $bin/App_Main
    done
}

# The program's data folder is out/: a fresh install gets the base database there (or in the
# folder the settings name, once Options has moved it).
layout() {
    local folder
    folder=$(sed -n 's/^DATABASE_PATH=//p' out/App_Main.exe.ini 2>/dev/null | tr -d '\r' || true)
    folder=${folder:-out}
    [ -f "$folder/BUCKSPY.db" ] || sqlite3 "$folder/BUCKSPY.db" < db/base.sql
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
        xvfb-run -a mono xunit.console.exe Tests.dll -parallel none -noshadow
        ;;
    journal)
        build
        layout
        licence
        printer
        cd out/bin
        screen ./App_Main App_Main.exe
        ;;
    *)
        echo "usage: $0 test | journal" >&2
        exit 2
        ;;
esac
