#!/usr/bin/env bash
# Starts the program here, where the device and its serial lines are missing, on stand-ins:
# two socat pty pairs as the lines (the program's ends are /dev/ttyUSB10, GPS, and /dev/ttyUSB11,
# alarm), ioctl_pty.so preloaded so that Mono's SerialPort opens a pty, and Device.exe as the
# device. With arguments it runs that command (the tests) in place of the program. Run as root.
set -eu
top=$(cd "$(dirname "$0")/.." && pwd)
run=$(mktemp -d)
trap 'kill $(jobs -p) 2>/dev/null; rm -rf "$run" /dev/ttyUSB10 /dev/ttyUSB11' EXIT
gcc -shared -fPIC -o "$run/ioctl_pty.so" "$top/stubs/ioctl_pty.c" -ldl
dotnet build -v q -nologo "$top/stubs/Device/Device.vbproj"
socat pty,raw,echo=0,link=/dev/ttyUSB10 pty,raw,echo=0,link="$run/gps" &
socat pty,raw,echo=0,link=/dev/ttyUSB11 pty,raw,echo=0,link="$run/alarm" &
while [ ! -e "$run/gps" ] || [ ! -e "$run/alarm" ]; do sleep 0.1; done
export LD_PRELOAD="$run/ioctl_pty.so"
mono "$top/stubs/Device/bin/Debug/net48/Device.exe" "$run/gps" "$run/alarm" &
if [ $# -gt 0 ]; then "$@"; else mono "$top/src/bin/Debug/net48/PelvoRa.exe"; fi
