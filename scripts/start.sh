#!/usr/bin/env bash
# Sets up the machine and the database, builds the program and starts it (under Xvfb with
# openbox when there is no display).
set -euo pipefail
cd "$(dirname "$0")/.."
bash scripts/setup.sh
dotnet build GUIGClient/GUIGClient.vbproj -nologo -v q
# MONO_MWF_SCALING: the windows keep their designed size (Mono's scaling to the designers'
# font stretches the tab pages' panels and hides their buttons).
export MONO_MWF_SCALING=disable
exe=GUIGClient/bin/Debug/net48/GUIGClient.exe
if [ -n "${DISPLAY:-}" ]; then exec mono "$exe" "$@"; fi
# No display: a virtual one with a window manager, which the windows that load on activation need.
exec xvfb-run -a bash -c 'openbox & exec mono "$0" "$@"' "$exe" "$@"
