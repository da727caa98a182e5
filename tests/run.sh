#!/bin/sh
# Builds the program and its tests, then runs the tests under Mono on a virtual display. The
# runner is copied beside the program, which takes its folder for App_root.
set -e
cd "$(dirname "$0")/.."
dotnet build -v q tests/SSolver.Tests/SSolver.Tests.vbproj
sh stubs/printer.sh >/dev/null 2>&1 || true
out=tests/SSolver.Tests/bin/Debug/net48
cp "$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/"* "$out/"
export MONO_IOMAP=all FONTCONFIG_FILE="$PWD/stubs/fonts.conf"
xvfb-run -a mono "$out/xunit.console.exe" "$out/SSolver.Tests.dll" -parallel none -noshadow -noappdomain "$@"
