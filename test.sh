#!/bin/bash
# Build and test: builds, starts PostgreSQL and the site (start.sh), loads the database afresh
# from db/*.sql, runs tests/ObneNia.Tests against http://127.0.0.1:8080/, then stops what it started.
# Exits non-zero on any failure.
set -uo pipefail
ROOT=$(cd "$(dirname "$0")" && pwd)
cd "$ROOT"
was_running=no
[ -f .run/fastcgi.pid ] && kill -0 "$(cat .run/fastcgi.pid)" 2>/dev/null && was_running=yes
finish() { [ $was_running = yes ] || bash start.sh stop; }
trap finish EXIT

bash start.sh reset-db && bash start.sh || exit 1
out=$(mktemp)
dotnet test tests/ObneNia.Tests/ObneNia.Tests.vbproj -nologo 2>&1 | tee "$out"
rc=${PIPESTATUS[0]}
line=$(grep -E '^(Passed|Failed)!' "$out" | tail -1)
rm -f "$out"
passed=$(sed -E 's/.*Passed: *([0-9]+).*/\1/' <<<"$line"); failed=$(sed -E 's/.*Failed: *([0-9]+).*/\1/' <<<"$line")
if [ -n "$line" ]; then echo "${passed:-0} passed, ${failed:-0} failed"; else echo "0 passed, 1 failed"; [ $rc = 0 ] && rc=1; fi
exit $rc
