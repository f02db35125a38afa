#!/usr/bin/env bash
# Builds the program, the tests and the stand-ins, then runs the tests under Xvfb, in the start
# environment (stubs/env.sh: units running), with a registry of their own.
set -euo pipefail
cd "$(dirname "$0")"
. stubs/env.sh
[ "${SAMTERM_NETNS:-}" = 1 ] || build_all
enter_netns "$0" "$@"
start_units
trap stop_units EXIT
runner=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
export HOME=$(mktemp -d)  # the registry (~/.mono/registry) of this run
set +e
LD_PRELOAD=$PWD/stubs/bin/ptyshim.so xvfb-run -a mono "$runner" tests/bin/Debug/net48/SAMTERMINAL.Tests.dll "$@" | tee /tmp/samterminal-tests.log
rc=${PIPESTATUS[0]}
set -e
read -r t e f <<<"$(sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\).*/\1 \2 \3/p' /tmp/samterminal-tests.log | tail -1)"
echo "$((${t:-0} - ${e:-0} - ${f:-0})) passed, $((${e:-0} + ${f:-0})) failed"
exit $rc
