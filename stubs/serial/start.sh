#!/usr/bin/env bash
# Stand-in for a serial device on COM<n> (stubs/serial; see README.md).
#   start.sh N [DIR]   links a socat pty pair as DIR/COM<N> (the program's end) and DIR/COM<N>.device
#                      (the device's end), builds the LD_PRELOAD library if needed and prints where
#                      everything is. Mono opens "COM<N>" as that file in its working folder, so DIR
#                      is the folder the program (or test) runs in. socat runs until killed.
#   start.sh --lib     only builds the library and prints its path.
set -e
here="$(cd "$(dirname "$0")" && pwd)"
lib="$here/build/libptyserial.so"
if [ ! -f "$lib" ] || [ "$here/ptyserial.c" -nt "$lib" ]; then
  mkdir -p "$here/build"
  gcc -shared -fPIC -O2 -o "$lib" "$here/ptyserial.c" -ldl
fi
if [ "$1" = "--lib" ]; then echo "$lib"; exit 0; fi
port="${1:?usage: start.sh N [DIR] | start.sh --lib}"
dir="$(cd "${2:-.}" && pwd)"
rm -f "$dir/COM$port" "$dir/COM$port.device"
socat pty,raw,echo=0,link="$dir/COM$port" pty,raw,echo=0,link="$dir/COM$port.device" </dev/null >/dev/null 2>&1 &
pid=$!
for _ in $(seq 50); do
  [ -e "$dir/COM$port" ] && [ -e "$dir/COM$port.device" ] && break
  sleep 0.1
done
echo "program end: $dir/COM$port"
echo "device end: $dir/COM$port.device"
echo "socat pid: $pid"
echo "LD_PRELOAD=$lib"
