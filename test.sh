#!/usr/bin/env bash
# Builds RoadWorks, the stand-ins and the tests, then runs the tests under Mono: GBK locale,
# MONO_IOMAP=all, one thread, and Xvfb when there is no display.
set -eo pipefail
cd "$(dirname "$0")"
dotnet build tests/RoadWorks.Tests/RoadWorks.Tests.vbproj -nologo -v q
packages=$(dotnet nuget locals global-packages -l | sed 's/^[^:]*: *//')
export LANG=zh_CN.GBK LC_ALL=zh_CN.GBK MONO_IOMAP=all
run=()
[ -n "${DISPLAY:-}" ] || run=(xvfb-run -a)
"${run[@]}" mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  tests/RoadWorks.Tests/bin/Debug/net48/RoadWorks.Tests.dll -parallel none
