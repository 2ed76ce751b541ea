#!/bin/bash
# Builds everything and runs the tests under Mono in Xvfb: the 2007 tests, then the 2003 tests, each
# in its own process (an add-in starts once per process). The stand-in update servers the update tests
# call run on 127.0.0.1 meanwhile. Exits non-zero when a build or a run fails.
cd "$(dirname "$0")/.." || exit 1
dotnet build DiagramEX.slnx || exit 1
mono stubs/UpdateServer/bin/UpdateServer.exe 8531 1.0.0.0 & current=$!
mono stubs/UpdateServer/bin/UpdateServer.exe 8532 2.0.0.0 & newer=$!
# One X server for both runs (-noreset: it refuses connections while it resets after the first run's
# last client leaves), used once it has told its display number.
display=$(mktemp)
Xvfb -displayfd 3 -screen 0 1280x1024x24 -nolisten tcp -noreset 3>"$display" 2>/dev/null & xvfb=$!
trap 'kill $current $newer $xvfb; rm -f "$display"' EXIT
until [ -s "$display" ]; do kill -0 $xvfb || exit 1; sleep 0.1; done
export DISPLAY=:$(cat "$display")
runner=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe
cd tests/bin/Debug/net48 || exit 1
status=0
for filter in "-notrait Host=2003" "-trait Host=2003"; do
    MONO_IOMAP=all mono "$runner" DiagramEX.Tests.dll $filter "$@" || status=1
done
exit $status
