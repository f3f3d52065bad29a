#!/bin/bash
# Builds the program and its tests, then runs the tests under Mono on a private X display and the local database.
set -e
cd "$(dirname "$0")/.."
./db.sh start
dotnet build tests/PM.Tests.vbproj -v q -nologo
runner=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')xunit.runner.console/2.9.3/tools/net472/xunit.console.exe
display=:$((90 + RANDOM % 100))
Xvfb $display -screen 0 1280x1024x24 >/dev/null 2>&1 &
xvfb=$!
trap 'kill $xvfb' EXIT
while [ ! -e /tmp/.X11-unix/X${display#:} ]; do sleep 0.2; done
export DISPLAY=$display MONO_IOMAP=all HOME=$PWD/tests/bin/home
mkdir -p "$HOME"
timeout 1800 mono "$runner" tests/bin/Debug/net48/PM.Tests.dll -parallel none "$@" 2>&1 | tee tests/bin/result.txt
rc=${PIPESTATUS[0]}
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' tests/bin/result.txt |
  awk '{ print "Tests: " $1 - $2 - $3 - $4 " passed, " $2 + $3 " failed, " $4 " skipped" }'
exit $rc
