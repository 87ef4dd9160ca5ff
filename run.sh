#!/usr/bin/env bash
# Builds the program with its stand-ins (stubs/, see README.md) and starts it as a user would;
# "bash run.sh test" runs the tests instead. Uses $DISPLAY, or starts Xvfb when none is set.
set -e
cd "$(dirname "$0")"
export MONO_IOMAP=all
# The stand-ins of Windows' commands come first; /usr/sbin/shutdown must never be reached.
export PATH="$PWD/stubs/bin:$PATH"
pids=()
trap 'kill ${pids[@]} 2>/dev/null || true' EXIT
if [ -z "$DISPLAY" ]; then
  Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  pids+=($!)
  export DISPLAY=:99
  sleep 2
fi
if [ "$(id -u)" = 0 ]; then
  # The fixed domain name must reach the domain controller stand-in on this machine.
  grep -q '^127.0.0.1 zalmetix.galvorio-elneren.com$' /etc/hosts || echo '127.0.0.1 zalmetix.galvorio-elneren.com' >> /etc/hosts
  dotnet build stubs/DomainController -nologo -v q
fi
start_domain_controller() {
  mono stubs/DomainController/bin/Debug/net48/DomainController.exe &
  pids+=($!)
  sleep 1
}
if [ "$1" = test ]; then
  export SIMULATED_MACHINE=$(mktemp -d)
  cp -r stubs/machine/. "$SIMULATED_MACHINE"
  start_domain_controller
  unshare -u dotnet test tests
else
  export SIMULATED_MACHINE=${SIMULATED_MACHINE:-$HOME/.simulated-machine}
  [ -d "$SIMULATED_MACHINE" ] || cp -r stubs/machine "$SIMULATED_MACHINE"
  [ ! -w src ] || dotnet build src -nologo -v q
  if [ "$(id -u)" != 0 ]; then
    mono src/bin/Debug/net48/AutoDomainJoinTool.exe; exit
  fi
  start_domain_controller
  # The restart: a name that Rename recorded becomes the computer's name from this start on.
  if [ -f "$SIMULATED_MACHINE/pending-name" ]; then
    mv "$SIMULATED_MACHINE/pending-name" "$SIMULATED_MACHINE/name"
  fi
  name=$(cat "$SIMULATED_MACHINE/name" 2>/dev/null || hostname)
  unshare -u sh -c 'printf %s "$1" > /proc/sys/kernel/hostname && mono src/bin/Debug/net48/AutoDomainJoinTool.exe' sh "$name"
fi
