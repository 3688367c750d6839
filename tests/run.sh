#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under Mono on a virtual display, with a HOME of their own
# (Mono keeps the registry there).
set -e
cd "$(dirname "$0")"
dotnet build L1011FlightTabletv11.Tests.vbproj
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
export HOME="$(mktemp -d)" MONO_IOMAP=all LANG=ru_RU.UTF-8
timeout 900 xvfb-run -a mono "$runner" bin/Debug/net48/L1011FlightTabletv11.Tests.dll
