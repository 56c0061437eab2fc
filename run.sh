#!/usr/bin/env bash
# Starts Optical Power Monitor; "bash run.sh test" runs the tests instead.
set -e
cd "$(dirname "$0")"
export FONTCONFIG_FILE=$PWD/fonts.conf
if [ "${1:-}" = test ]; then
  xvfb-run -a dotnet test tests
else
  dotnet build -nologo -v q src/OPM.vbproj
  if [ -n "${DISPLAY:-}" ]; then mono src/bin/Debug/net48/OPM.exe; else xvfb-run -a mono src/bin/Debug/net48/OPM.exe; fi
fi
