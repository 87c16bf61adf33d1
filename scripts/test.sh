#!/usr/bin/env bash
# Installs what is missing, builds the program and its tests, and runs the tests under Xvfb.
set -euo pipefail
cd "$(dirname "$0")/.."
bash scripts/install.sh
export LANG=fr_FR.UTF-8 MONO_IOMAP=all
dotnet build -nologo -v q tests/RenbeFen.Tests.vbproj
runner="$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)"
set +e
timeout 3000 xvfb-run -a -s "-screen 0 1600x1200x24" sh -c 'openbox & exec mono "$0" tests/bin/Debug/net48/RenbeFen.Tests.dll -noshadow -parallel none' "$runner" | tee /tmp/renbefen-tests.log
code=${PIPESTATUS[0]}
set -e
grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' /tmp/renbefen-tests.log | tail -1 |
    awk -F'[:,] *' '{ printf "%d passed, %d failed, %d skipped\n", $2-$4-$6-$8, $4+$6, $8 }'
exit $code
