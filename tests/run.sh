#!/bin/sh
# Builds the program and its tests, then runs the tests under Mono on a virtual display.
set -e
cd "$(dirname "$0")/.."
dotnet build -v q tests/SSolver.Tests/SSolver.Tests.vbproj
sh stubs/printer.sh >/dev/null 2>&1 || true
out=tests/SSolver.Tests/bin/Debug/net48
export MONO_IOMAP=all FONTCONFIG_FILE="$PWD/stubs/fonts.conf"
xvfb-run -a mono "$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" "$out/SSolver.Tests.dll" -parallel none
