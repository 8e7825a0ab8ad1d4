#!/bin/bash
# Sets everything up (scripts/setup.sh), builds the tests and runs every test under Xvfb with a
# window manager (openbox), as on a desktop.
set -e
cd "$(dirname "$0")/.."
bash scripts/setup.sh
dotnet build tests/Tests.vbproj -nologo -v q
export MONO_IOMAP=all
# The runner is copied beside the program and runs in-process, so that the program finds INI\ there.
set +e
# Each program run of a test ends after 30 s (TestHelper); timeout ends a run that hangs anyway.
ready=$(mktemp -u)
xvfb-run -a bash -c "openbox --startup 'touch $ready' 2>/dev/null & until [ -e $ready ]; do sleep 0.2; done
  timeout 1200 mono tests/bin/Debug/net48/nunit3-console.exe tests/bin/Debug/net48/Tests.dll \
  --inprocess --noresult --labels=Before" | tee /tmp/sk3003-tests.log
rc=${PIPESTATUS[0]}
grep -m1 "Test Count:" /tmp/sk3003-tests.log | sed -E 's/.*Passed: ([0-9]+), Failed: ([0-9]+).*/\1 passed, \2 failed/'
exit $rc
