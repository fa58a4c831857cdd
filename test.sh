#!/usr/bin/env bash
# Builds every part and runs all tests under Mono; Xvfb gives the forms a screen and the stubs/serial
# library lets Mono open the pty ports the tests make.
set -e
cd "$(dirname "$0")"
dotnet build VersaMeshDemo.slnx -nologo -v q
lib="$(bash stubs/serial/start.sh --lib)"
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
export MONO_IOMAP=all
timeout 1800 xvfb-run -a env LD_PRELOAD="$lib" mono "$runner" tests/*/bin/Debug/*.Tests.dll
