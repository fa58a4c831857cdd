#!/usr/bin/env bash
# Builds every part and runs all tests under Mono; Xvfb gives the forms a screen, the stubs/serial
# library lets Mono open the pty ports the tests make, and stubs/fonts gives the forms their font's metrics.
set -e
cd "$(dirname "$0")"
dotnet build VersaMeshDemo.slnx -nologo -v q
lib="$(bash stubs/serial/start.sh --lib)"
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
export MONO_IOMAP=all FONTCONFIG_FILE="$PWD/stubs/fonts/fonts.conf"
timeout 1800 xvfb-run -a env LD_PRELOAD="$lib" mono "$runner" tests/*/bin/Debug/*.Tests.dll
