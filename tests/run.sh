#!/usr/bin/env bash
# Builds every part, the stand-ins and the tests, then runs the tests under Mono in an X display.
set -eo pipefail
cd "$(dirname "$0")/.."
dotnet build build.proj -nologo -v q
export MONO_IOMAP=all
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
rc=0
timeout 900 xvfb-run -a -s "-screen 0 1024x768x24" mono "$runner" tests/bin/Debug/net48/Tests.dll -parallel none | tee tests/bin/resultado.txt || rc=$?
grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' tests/bin/resultado.txt |
  awk -F'[:,] *' '{ printf "tests: %d passed, %d failed, %d skipped\n", $2-$4-$6-$8, $4+$6, $8; exit ($4+$6 > 0) }' && exit $rc
