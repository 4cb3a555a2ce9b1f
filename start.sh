#!/bin/bash
# Starts ValroVio under Mono: the SQL Server stand-in on 127.0.0.1:14330 (its data in
# $VALROVIO_DATA, default ~/ValroVioData, made from Schema/ValroVio.sql when new), then ValroVio.exe.
# Without a display it starts Xvfb :77 with the openbox window manager. fonts.conf maps the program's
# Windows fonts to the IPA fonts.
set -e
cd "$(dirname "$0")"
if ! command -v mono >/dev/null || ! command -v Xvfb >/dev/null || ! command -v openbox >/dev/null || ! fc-list | grep -q IPAPGothic || [ ! -f /usr/share/i18n/locales/ja_JP ]; then
    apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete xvfb openbox fonts-ipafont locales >/dev/null
fi
# the ja_JP.UTF-8 locale: without it Mono's Encoding.Default (the program's CSV files) is us-ascii
locale -a | grep -qi '^ja_JP\.utf-\?8$' || localedef -i ja_JP -f UTF-8 ja_JP.UTF-8
dotnet build src/ValroVio.vbproj -nologo -v q
dotnet build stubs/SqlServer/SqlServer.vbproj -nologo -v q
dotnet build stubs/Access/Access.vbproj -nologo -v q
# an .mdb that the program opens (to print a report) reaches the Access stand-in through this xdg-open
export PATH="$PWD/stubs/Access/path:$PATH"
BIN=$PWD/src/bin/Debug/net48
DATA=${VALROVIO_DATA:-$HOME/ValroVioData}
mkdir -p "$DATA"
mono stubs/SqlServer/bin/Debug/net48/SqlServer.exe --db "$DATA/ValroVio.sqlite" --schema "$BIN/ValroVio.sql" --port 14330 &
SQLPID=$!
trap 'kill $SQLPID 2>/dev/null' EXIT
sleep 2
# the program reads dates in the Japanese era as on a Japanese Windows: Mono takes the ja-JP culture from LANG
export LANG=ja_JP.UTF-8
if [ -z "$DISPLAY" ]; then
    Xvfb :77 -screen 0 1280x1024x24 >/dev/null 2>&1 &
    export DISPLAY=:77
    sleep 1
    openbox >/dev/null 2>&1 &
fi
export FONTCONFIG_FILE=$PWD/fonts.conf
cd "$BIN"
MONO_IOMAP=all mono ValroVio.exe "$@"
