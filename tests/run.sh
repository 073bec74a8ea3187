#!/bin/bash
# Builds the program and its tests, starts the directory stand-in, runs the tests under Xvfb and
# prints one closing line "N passed, N failed". Keeps the test run's exit code.
cd "$(dirname "$0")/.." || exit 1
ROOT=$(pwd)
mkdir -p .run/eventlog
export MONO_IOMAP=all MONO_EVENTLOG_TYPE=local:$ROOT/.run/eventlog
bash stubs/samba/samba.sh start "$ROOT/.run/samba" || exit 1
. "$ROOT/.run/samba/env.sh"
# The tests get a home folder of their own, made anew each run: what earlier runs or the user left
# in the real one (the program's settings, the file dialog's last folder) would change what the
# windows show, and a last folder that no longer exists leaves the save dialog open. NuGet keeps the
# packages folder of the real home.
export NUGET_PACKAGES=${NUGET_PACKAGES:-$HOME/.nuget/packages}
rm -rf .run/home; mkdir -p .run/home
xvfb-run -a dotnet test tests/App.Tests/App.Tests.vbproj -e HOME="$ROOT/.run/home" 2>&1 | tee .run/test.log
rc=${PIPESTATUS[0]}
line=$(grep -E "(Passed|Failed)! +- Failed: +[0-9]+, Passed: +[0-9]+" .run/test.log | tail -1)
failed=$(echo "$line" | sed -E 's/.*Failed: +([0-9]+),.*/\1/')
passed=$(echo "$line" | sed -E 's/.*Passed: +([0-9]+),.*/\1/')
[ -z "$line" ] && failed=0 && passed=0
echo "${passed} passed, ${failed} failed"
exit $rc
