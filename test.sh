#!/usr/bin/env bash
# Builds everything, starts PostgreSQL, the SQL Server stand-in and the PDF printer when they are not
# running, loads db/, runs the tests under Xvfb, and stops what it started.
set -uo pipefail
cd "$(dirname "$0")"
./build.sh || exit 1
source ./services.sh
services_up || exit 1
trap services_down EXIT
export MONO_IOMAP=all LANG=ko_KR.UTF-8 FONTCONFIG_FILE="$PWD/fonts.conf"
cd tests/bin/Debug
out=$(mktemp)
xvfb-run -a -s "-screen 0 1400x1000x24" mono xunit.console.exe Peace.Tests.dll -noappdomain -parallel none "$@" | tee "$out"
rc=${PIPESTATUS[0]}
tr -d , < "$out" | awk '$2 == "Total:" { print $3 - $5 - $7 - $9 " passed, " $5 + $7 " failed, " $9 " skipped" }'
rm -f "$out"
exit $rc
