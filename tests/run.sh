#!/usr/bin/env bash
# Builds every part and runs all tests: Mono runs the net48 test hosts, Xvfb gives the forms a display.
set -e
cd "$(dirname "$0")/.."
if [ -z "$DISPLAY" ]; then
  Xvfb :97 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  trap "kill $! 2>/dev/null" EXIT
  export DISPLAY=:97
  sleep 1
fi
export MONO_IOMAP=all
# The serial tests open a pty: stubs/ptyshim.c lets Mono's SerialPort set its modem lines there.
mkdir -p stubs/bin
gcc -shared -fPIC -O2 -o stubs/bin/libptyshim.so stubs/ptyshim.c -ldl
export LD_PRELOAD="$PWD/stubs/bin/libptyshim.so${LD_PRELOAD:+ $LD_PRELOAD}"
dotnet test HisView.slnx -m:1 "$@"
