#!/usr/bin/env bash
# Builds the three parts, the stand-ins and the tests, starts what the tests need
# (Xvfb, PostgreSQL, the SQL Server and licence stand-ins) and runs every test under Mono.
set -uo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
export DISPLAY="${DISPLAY:-:99}"
n="${DISPLAY#:}"
if ! pgrep -f "Xvfb :$n " >/dev/null; then
  rm -f "/tmp/.X$n-lock" "/tmp/.X11-unix/X$n"
  setsid nohup Xvfb ":$n" -screen 0 1280x1024x24 >/tmp/xvfb.log 2>&1 < /dev/null &
  for _ in $(seq 30); do [ -e "/tmp/.X11-unix/X$n" ] && break; sleep 0.5; done
fi
dotnet build MindMetriks.sln || exit 1
bash stubs/start-services.sh || exit 1
# One test project at a time: some tests stage and clear rows that others read.
dotnet test MindMetriks.sln --no-build -m:1 2>&1 | tee /tmp/mindmetriks-tests.log
status=${PIPESTATUS[0]}
# One closing line for all the test projects: "N passed, N failed".
grep -Eo '(Passed|Failed): +[0-9]+' /tmp/mindmetriks-tests.log | awk '
  /^Passed/ {p += $2} /^Failed/ {f += $2}
  END {printf "%d passed, %d failed\n", p, f; exit (f > 0 || p == 0)}' || status=1
exit $status
