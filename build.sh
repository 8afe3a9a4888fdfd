#!/bin/bash
# Installs what the build needs, builds every part for net48 and runs all tests under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")"

if ! dpkg -s mono-complete xvfb xauth gcc fp-utils >/dev/null 2>&1; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete xvfb xauth gcc fp-utils >/dev/null
fi

dotnet build ColorTool.slnx -nologo -v q

echo "== Part 2 example"
mono 002_ESRIArcGISGeoDatabaseUI/example/bin/Debug/net48/TableCallbackExample.exe

echo "== Tests"
packages=$(dotnet nuget locals global-packages -l | sed 's/^[^:]*: //')
results=$(mktemp)
status=0
xvfb-run -a mono "$packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" \
    001_ColorToolPro9/tests/bin/Debug/net48/ColorToolPro9.Tests.dll -noshadow -xml "$results" || status=$?
passed=$(grep -o 'passed="[0-9]*"' "$results" | head -1 | tr -dc 0-9)
failed=$(grep -o 'failed="[0-9]*"' "$results" | head -1 | tr -dc 0-9)
echo "${passed:-0} passed, ${failed:-0} failed"
exit $status
