#!/usr/bin/env bash
# Builds RenbeFen if needed and starts it, in French, under Xvfb when there is no display.
set -euo pipefail
cd "$(dirname "$0")/.."
bash scripts/install.sh
export LANG=fr_FR.UTF-8 MONO_IOMAP=all
dotnet build -nologo -v q src/RenbeFen.vbproj
if [ -n "${DISPLAY:-}" ]; then
    exec mono src/bin/Debug/net48/RenbeFen.exe
else
    exec xvfb-run -a -s "-screen 0 1600x1200x24" sh -c 'openbox & exec mono src/bin/Debug/net48/RenbeFen.exe'
fi
