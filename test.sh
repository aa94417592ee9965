#!/usr/bin/env bash
# Builds the solution and runs every test under Mono, with the web host (serve.sh) running and
# forms on a virtual display.
set -eu
cd "$(dirname "$0")"
dotnet build All.slnx
Xvfb :97 -nolisten tcp >/dev/null 2>&1 &
xvfb=$!
trap 'kill $xvfb; bash serve.sh stop' EXIT
bash serve.sh
export DISPLAY=:97
sleep 1
mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  tests/VBTests/bin/Debug/net48/VBTests.dll tests/CSTests/bin/Debug/net48/CSTests.dll -parallel none
