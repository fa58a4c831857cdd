#!/usr/bin/env bash
# Builds the program if needed and starts it under Mono. The folder it is started from is where the
# USB stand-in looks for COM<n> ports and where Mono opens them: put a stubs/serial device there first
# (bash stubs/serial/start.sh 7) to try a node window on port 7. stubs/fonts gives the forms the metrics
# of the font they are laid out for.
set -e
here="$(cd "$(dirname "$0")" && pwd)"
dotnet build "$here/VersaMeshDemo.slnx" -nologo -v q >/dev/null
export MONO_IOMAP=all FONTCONFIG_FILE="$here/stubs/fonts/fonts.conf"
LD_PRELOAD="$(bash "$here/stubs/serial/start.sh" --lib)" exec mono "$here/src/VersaMeshDemo/bin/Debug/VersaMeshDemo.exe" "$@"
