#!/usr/bin/env bash
# Builds the solution and runs every test under Mono, with the web host (serve.sh) running and
# forms on a virtual display of their own.
set -eu
cd "$(dirname "$0")"
dotnet build All.slnx
trap 'bash serve.sh stop' EXIT
bash serve.sh
xvfb-run -a mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  tests/VBTests/bin/Debug/net48/VBTests.dll tests/CSTests/bin/Debug/net48/CSTests.dll -parallel none
