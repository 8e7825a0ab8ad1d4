#!/bin/bash
# Sets everything up (scripts/setup.sh) and starts SK3003; under Xvfb when there is no display.
# Arguments are handed to the program (the first one preselects the period, 1 to 6).
set -e
cd "$(dirname "$0")/.."
bash scripts/setup.sh
export MONO_IOMAP=all
if [ -n "$DISPLAY" ]; then
  exec mono src/bin/Debug/net48/SK3003.exe "$@"
else
  exec xvfb-run -a mono src/bin/Debug/net48/SK3003.exe "$@"
fi
