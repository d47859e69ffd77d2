#!/usr/bin/env bash
# Builds and tests the programs, or starts one of them.
#   ./run.sh test      build everything and run all tests (under Xvfb)
#   ./run.sh journal   build and start the journal program from out/bin (and the licence and FTP
#                      stand-ins)
#   ./run.sh album     build and start the album program (DeerDiary.exe) the same way
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all

# Beside each App_Main.exe: the user32 stand-in, and a Mono launcher named App_Main (a link to, or
# a copy of, Mono itself). Mono names another process after its executable file, so started
# through the launcher the program has the process name it has on Windows, which the check for a
# copy already running (StartModule.IsApplicationOpen) looks for. The album's DeerDiary.exe gets
# its own launcher, DeerDiary, in out/bin.
build() {
    dotnet build tests/Tests.vbproj -nologo -v quiet
    dotnet build src/DeerDiary.vbproj -nologo -v quiet
    local mono_binary
    mono_binary=$(readlink -f "$(command -v mono)")
    for bin in out/bin out/test/bin; do
        gcc -shared -fPIC -O2 -o $bin/libuser32.so stubs/user32/user32.c -lX11
        [ -x $bin/App_Main ] || ln "$mono_binary" $bin/App_Main 2>/dev/null || cp "$mono_binary" $bin/App_Main
    done
    [ -x out/bin/DeerDiary ] || ln "$mono_binary" out/bin/DeerDiary 2>/dev/null || cp "$mono_binary" out/bin/DeerDiary
}

# The program's data folder is out/: a fresh install gets the base database there (or in the
# folder the settings name, once Options has moved it).
layout() {
    local folder
    folder=$(sed -n 's/^DATABASE_PATH=//p' out/App_Main.exe.ini 2>/dev/null | tr -d '\r' || true)
    folder=${folder:-out}
    [ -f "$folder/BUCKSPY.db" ] || sqlite3 "$folder/BUCKSPY.db" < db/base.sql
}

# Starts "${@:3}" in the background with its output in out/$2.log, unless 127.0.0.1:$1 already
# answers, and waits until it does.
serve() {
    local port="$1" log="$2"
    shift 2
    if ! (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null; then
        nohup "$@" > "out/$log.log" 2>&1 &
        for _ in 1 2 3 4 5 6 7 8 9 10; do
            (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null && break
            sleep 0.5
        done
    fi
}

# Writes KEY=VALUE into the settings file's [appsettings] section when it has no such key.
setting() {
    local ini=out/App_Main.exe.ini
    grep -qi "^$1=" "$ini" 2>/dev/null && return
    if grep -qi "^\[appsettings\]" "$ini" 2>/dev/null; then
        sed -i "/^\[appsettings\]/I a $1=$2" "$ini"
    else
        printf '[appsettings]\n%s=%s\n' "$1" "$2" >> "$ini"
    fi
}

# The licence service stand-in (stubs/licence_service.py) on 127.0.0.1:$LICENCE_PORT.
licence() {
    local port="${LICENCE_PORT:-8642}"
    serve "$port" licence_service python3 stubs/licence_service.py "$port"
    setting LICENCE_SERVICE_URL "http://127.0.0.1:$port/"
}

# The offsite backup server: Debian's pyftpdlib on 127.0.0.1:$FTP_PORT, writable by the user
# "backup" (password "backup"), serving the folder out/ftp.
ftp() {
    local port="${FTP_PORT:-2121}"
    mkdir -p out/ftp
    serve "$port" ftp_server /usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p "$port" -w -u backup -P backup -d out/ftp
    setting BACKUP_FTP_HOST "127.0.0.1:$port"
    setting BACKUP_FTP_USER backup
    setting BACKUP_FTP_PASSWORD backup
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
        # A home of the tests' own: Mono's file dialog keeps its recently used files there.
        export HOME="$PWD/out/test/home"
        mkdir -p "$HOME"
        cd out/test/bin
        xvfb-run -a mono xunit.console.exe Tests.dll -parallel none -noshadow
        ;;
    journal)
        build
        layout
        licence
        printer
        ftp
        cd out/bin
        screen ./App_Main App_Main.exe
        ;;
    album)
        build
        layout
        licence
        printer
        cd out/bin
        screen ./DeerDiary DeerDiary.exe
        ;;
    *)
        echo "usage: $0 test | journal | album" >&2
        exit 2
        ;;
esac
