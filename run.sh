#!/usr/bin/env bash
# Starts Optical Power Monitor with the device stand-in on /dev/ttyUSB0; "bash run.sh test" runs
# the tests instead, with units of other kinds on /dev/ttyUSB1 and /dev/ttyUSB2. The serial lines
# are socat pseudo-terminal pairs, stopped by their ids when the program or the tests end.
set -e
cd "$(dirname "$0")"
dotnet build -nologo -v q stubs/Device.vbproj
gcc -shared -fPIC -o stubs/bin/ptyioctl.so stubs/ptyioctl.c -ldl
lines=()
trap 'kill "${lines[@]}" 2>/dev/null' EXIT
socat PTY,link=/dev/ttyUSB0,rawer EXEC:"mono stubs/bin/Debug/net48/Device.exe" & lines+=($!)
export FONTCONFIG_FILE=$PWD/fonts.conf LD_PRELOAD=$PWD/stubs/bin/ptyioctl.so
if [ "${1:-}" = test ]; then
  # Answers every byte it gets with the same wrong text.
  socat PTY,link=/dev/ttyUSB1,rawer SYSTEM:'while dd bs=1 count=1 2>/dev/null | grep -q .; do echo 9999; done' & lines+=($!)
  # Answers every byte with an empty line: a unit that gives no reading.
  socat PTY,link=/dev/ttyUSB2,rawer SYSTEM:'while dd bs=1 count=1 2>/dev/null | grep -q .; do echo; done' & lines+=($!)
  until [ -e /dev/ttyUSB0 ] && [ -e /dev/ttyUSB1 ] && [ -e /dev/ttyUSB2 ]; do kill -0 "${lines[@]}"; sleep 0.2; done
  xvfb-run -a dotnet test tests
else
  dotnet build -nologo -v q src/OPM.vbproj
  until [ -e /dev/ttyUSB0 ]; do kill -0 "${lines[@]}"; sleep 0.2; done
  if [ -n "${DISPLAY:-}" ]; then mono src/bin/Debug/net48/OPM.exe; else xvfb-run -a mono src/bin/Debug/net48/OPM.exe; fi
fi
