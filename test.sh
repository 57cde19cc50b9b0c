#!/usr/bin/env bash
# Builds the program, the stand-ins and the tests, and runs the tests under Mono (on Xvfb when
# no display is set).
set -eo pipefail
cd "$(dirname "$0")"
dotnet build tests -v q -nologo
if [ -z "$DISPLAY" ]; then
  Xvfb :97 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  trap 'kill $!' EXIT
  export DISPLAY=:97
  sleep 1
fi
packages=$(dotnet nuget locals global-packages -l | sed 's/^[^:]*: *//')
log=$(mktemp)
rc=0
MONO_IOMAP=all mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  tests/bin/Debug/net48/PelbeTra.Tests.dll -noappdomain -parallel none | tee "$log" || rc=$?
awk '/Total:/ { gsub(",", ""); print "tests: " $3 - $5 - $7 - $9 " passed, " $5 + $7 " failed" }' "$log"
rm -f "$log"
exit $rc
