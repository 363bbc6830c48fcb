#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under Mono in a virtual display, with HOME
# in a fresh temporary folder so that the settings and log files land there.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/Holders.Tests.vbproj -c Release -nologo
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
home=$(mktemp -d)
trap 'rm -rf "$home"' EXIT
HOME="$home" MONO_IOMAP=all xvfb-run -a mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  tests/bin/Release/net48/Holders.Tests.dll -noappdomain
