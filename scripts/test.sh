#!/usr/bin/env bash
# Sets up the machine and the database, builds the solution and runs the tests under Xvfb.
# The last line is "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")/.."
# The tests run on their own database, made anew each time.
bash scripts/setup.sh gclient_test fresh || exit 1
# MONO_MWF_SCALING: the windows keep their designed size (Mono's scaling to the designers'
# font stretches the tab pages' panels and hides their buttons).
export MONO_MWF_SCALING=disable
dotnet build GUIGClient.sln -nologo -v q 2>&1 | grep -E " error |Build succeeded" | sort -u
[ "${PIPESTATUS[0]}" -eq 0 ] || { echo "0 passed, 1 failed"; exit 1; }
sed -i 's/Database=gclient$/Database=gclient_test/' tests/GUIGClient.Tests/bin/Debug/net48/LocalINI/G7.ini
out=$(mktemp)
xvfb-run -a dotnet test tests/GUIGClient.Tests/GUIGClient.Tests.vbproj --no-build -nologo 2>&1 | tee "$out"
rc=${PIPESTATUS[0]}
failed=$(grep -oE "Failed: +[0-9]+" "$out" | tail -n 1 | grep -oE "[0-9]+")
passed=$(grep -oE "Passed: +[0-9]+" "$out" | tail -n 1 | grep -oE "[0-9]+")
rm -f "$out"
echo "${passed:-0} passed, ${failed:-1} failed"
exit $rc
