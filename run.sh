#!/usr/bin/env bash
# Starts one screen of the program, as the menu program does: ./run.sh FORMID=P_REPORT [RPARAMETER=...]
# PostgreSQL, the SQL Server stand-in and the PDF printer are started when they are not running.
# Design pictures (<name>.jpg) are read from $PEACE_DESIGN_DIR (default ./design/).
set -uo pipefail
cd "$(dirname "$0")"
[ -f src/bin/Debug/Peace.exe ] || ./build.sh || exit 1
source ./services.sh
services_up || exit 1
export MONO_IOMAP=all LANG=ko_KR.UTF-8 FONTCONFIG_FILE="$PWD/fonts.conf"
# The design pictures come from a local folder, not from the address the program names by default.
sed -i "s|<value>.*</value>|<value>${PEACE_DESIGN_DIR:-$PWD/design/}</value>|" src/bin/Debug/Peace.exe.config
exec mono src/bin/Debug/Peace.exe "SER=127.0.0.1,${PEACE_PORT:-14330}" DBS=JWDB_VIET IDS=sa PWS=sa NAM=TESTER SAN=TEST01 "$@"
