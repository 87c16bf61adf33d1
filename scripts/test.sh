#!/usr/bin/env bash
# Installs what is missing, builds the program and its tests, and runs the tests under Xvfb.
set -euo pipefail
cd "$(dirname "$0")/.."
bash scripts/install.sh
export LANG=fr_FR.UTF-8 MONO_IOMAP=all
dotnet build -nologo -v q tests/RenbeFen.Tests.vbproj
runner="$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)"
log=/tmp/renbefen-tests.log
# Mono's libgdiplus 6.1 now and then aborts while a finalizer frees a font (GdipDeleteFont); the run
# is then made once more. A run that ends with its summary is never repeated.
for essai in 1 2; do
    set +e
    timeout 600 xvfb-run -a -s "-screen 0 1600x1200x24" sh -c 'openbox & exec mono "$0" tests/bin/Debug/net48/RenbeFen.Tests.dll -noshadow -parallel none' "$runner" > "$log" 2>&1
    code=$?
    set -e
    cat "$log"
    grep -q 'TEST EXECUTION SUMMARY' "$log" && break
    grep -q 'Native Crash Reporting' "$log" || break
done
grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' "$log" | tail -1 |
    awk -F'[:,] *' '{ printf "%d passed, %d failed, %d skipped\n", $2-$4-$6-$8, $4+$6, $8 }'
exit $code
