#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under mono on a virtual display.
set -eo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
dotnet build stubs/WebServer -v q -nologo
dotnet build tests/App.Tests.vbproj -v q -nologo
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
set +e
log=$(mktemp)
HOME=$(mktemp -d) timeout 1500 xvfb-run -a mono "$runner" tests/bin/Debug/net48/App.Tests.dll -noshadow "$@" | tee "$log"
rc=${PIPESTATUS[0]}
set -e
total=$(grep -o 'Total: [0-9]*' "$log" | awk '{s+=$2} END {print s+0}')
failed=$(grep -oE '(Failed|Errors): [0-9]*' "$log" | awk '{s+=$2} END {print s+0}')
echo "$((total - failed)) passed, $failed failed"
[ "$total" -gt 0 ] && exit $rc || exit 1
