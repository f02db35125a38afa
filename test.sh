#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under Xvfb with a registry of their own.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build -nologo -v q tests/SAMTERMINAL.Tests.vbproj
export MONO_REGISTRY_PATH=$(mktemp -d)
runner=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
set +e
xvfb-run -a mono "$runner" tests/bin/Debug/net48/SAMTERMINAL.Tests.dll | tee /tmp/samterminal-tests.log
rc=${PIPESTATUS[0]}
set -e
total=$(sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\).*/\1 \2 \3/p' /tmp/samterminal-tests.log)
read -r t e f <<<"${total:-0 0 0}"
echo "$((t - e - f)) passed, $((e + f)) failed"
exit $rc
