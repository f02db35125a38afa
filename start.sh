#!/usr/bin/env bash
# Builds and starts SAM Terminal; under Xvfb when there is no display.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build -nologo -v q src/SAMTERMINAL.vbproj
exe=src/bin/Debug/net48/SAMTERMINAL.exe
if [ -n "${DISPLAY:-}" ]; then
  exec mono "$exe"
else
  exec xvfb-run -a -s "-screen 0 1280x1024x24" mono "$exe"
fi
