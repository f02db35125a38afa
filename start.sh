#!/usr/bin/env bash
# Builds and starts SAM Terminal against the SAM unit stand-ins (stubs/), in a private network
# namespace, under Xvfb when there is no display.
set -euo pipefail
cd "$(dirname "$0")"
. stubs/env.sh
[ "${SAMTERM_NETNS:-}" = 1 ] || build_all
enter_netns "$0" "$@"
start_units
trap stop_units EXIT
exe=src/bin/Debug/net48/SAMTERMINAL.exe
if [ -n "${DISPLAY:-}" ]; then
  LD_PRELOAD=$PWD/stubs/bin/ptyshim.so mono "$exe"
else
  LD_PRELOAD=$PWD/stubs/bin/ptyshim.so xvfb-run -a -s "-screen 0 1280x1024x24" mono "$exe"
fi
