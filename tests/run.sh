#!/bin/bash
# Builds everything and runs the tests under Mono in Xvfb: the 2007 tests, then the 2003 tests, each
# in its own process (an add-in starts once per process). Exits non-zero when a build or a run fails.
# Developers sharing a checkout run it as: flock /tmp/dex-build.lock tests/run.sh
cd "$(dirname "$0")" || exit 1
dotnet build DiagramEX.Tests.vbproj || exit 1
runner=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe
cd bin/Debug/net48 || exit 1
status=0
for filter in "-notrait Host=2003" "-trait Host=2003"; do
    MONO_IOMAP=all xvfb-run -a mono "$runner" DiagramEX.Tests.dll $filter "$@" || status=1
done
exit $status
