#!/usr/bin/env bash
# Builds the program and its tests, then runs every test under Mono and Xvfb.
set -uo pipefail
cd "$(dirname "$0")"
export LANG=en_US.UTF-8
dotnet build tests/peldeVio.Tests.vbproj -c Release -nologo -v q -clp:ErrorsOnly || exit 1
out=$(mktemp)
timeout 2400 xvfb-run -a mono ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe \
  tests/bin/Release/net48/peldeVio.Tests.dll "$@" | tee "$out"
rc=${PIPESTATUS[0]}
sed -nE 's/.*Total: ([0-9]+), Errors: ([0-9]+), Failed: ([0-9]+), Skipped: ([0-9]+).*/\1 \2 \3 \4/p' "$out" |
  awk '{print "tests: " $1-$2-$3-$4 " passed, " $2+$3 " failed, " $4 " skipped"}'
rm -f "$out"
exit $rc
