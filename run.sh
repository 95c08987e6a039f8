#!/usr/bin/env bash
# Starts one screen of the program, as the menu program does: ./run.sh FORMID=P_REPORT [RPARAMETER=...]
# PostgreSQL, the SQL Server stand-in and the PDF printer are started when they are not running.
# Design pictures are read from $PEACE_DESIGN_DIR (default ./design/; README names the files).
set -uo pipefail
cd "$(dirname "$0")"
[ -f src/bin/Debug/Peace.exe ] || ./build.sh || exit 1
source ./services.sh
services_up || exit 1
export MONO_IOMAP=all LANG=ko_KR.UTF-8 FONTCONFIG_FILE="$PWD/fonts.conf"
# The design pictures come from a local folder, not from the address the program names by default;
# the program joins the folder and the file names directly, so the folder ends with a slash.
design="${PEACE_DESIGN_DIR:-$PWD/design}"
sed -i "s|<value>.*</value>|<value>${design%/}/</value>|" src/bin/Debug/Peace.exe.config
exec mono src/bin/Debug/Peace.exe "SER=127.0.0.1,${PEACE_PORT:-14330}" DBS=JWDB_VIET IDS=sa PWS=sa NAM=TESTER SAN=TEST01 "$@"
