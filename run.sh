#!/usr/bin/env bash
# Builds the program with its stand-ins (stubs/, see README.md) and starts it as a user would;
# "bash run.sh test" runs the tests instead. Uses $DISPLAY, or starts Xvfb when none is set.
set -e
cd "$(dirname "$0")"
export MONO_IOMAP=all
if [ -z "$DISPLAY" ]; then
  Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  xvfb=$!
  trap 'kill $xvfb' EXIT
  export DISPLAY=:99
  sleep 2
fi
if [ "$1" = test ]; then
  dotnet test tests
else
  dotnet build src -nologo -v q
  mono src/bin/Debug/net48/AutoDomainJoinTool.exe
fi
