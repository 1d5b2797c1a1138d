#!/usr/bin/env bash
# Builds and starts the example program, which does Excel's part: it loads the add-in and shows
# its ribbon tab. 打开模板 offers template/RoadWorks.xlt.
set -eo pipefail
cd "$(dirname "$0")"
dotnet build example/RoadWorksHost.vbproj -nologo -v q
export LANG=zh_CN.GBK LC_ALL=zh_CN.GBK MONO_IOMAP=all
run=()
[ -n "${DISPLAY:-}" ] || run=(xvfb-run -a)
"${run[@]}" mono example/bin/Debug/net48/RoadWorksHost.exe
