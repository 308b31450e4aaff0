#!/usr/bin/env bash
# Sets up the machine and the database, builds the program and starts it (under Xvfb when
# there is no display).
set -euo pipefail
cd "$(dirname "$0")/.."
bash scripts/setup.sh
dotnet build 002_GUIGClient/src/GUIGClient.vbproj -nologo -v q
# MONO_MWF_SCALING: the windows keep their designed size (Mono's scaling to the designers'
# font, missing here, stretches the tab pages' panels and hides their buttons).
export MONO_IOMAP=all MONO_MWF_SCALING=disable
exe=002_GUIGClient/src/bin/Debug/net48/GUIGClient.exe
if [ -n "${DISPLAY:-}" ]; then exec mono "$exe" "$@"; else exec xvfb-run -a mono "$exe" "$@"; fi
