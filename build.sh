#!/bin/bash
# Builds every part that is in the build (CaldaTix.sln) into bin/ and runs the tests
# under Mono and Xvfb. The database tests use the MariaDB that ./db.sh starts.
set -e
cd "$(dirname "$0")"
dotnet build CaldaTix.slnx -nologo -v q -clp:ErrorsOnly
./db.sh
RUNNER="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
export MONO_IOMAP=all
# Tests run one at a time: libgdiplus and fontconfig under Mono are not thread-safe.
# The results file decides: Mono may crash in native GUI code while the runner exits, after
# every result has been written. It may also crash before (libgdiplus frees a font or a text
# layout twice), and its crash reporter can then hang: the run is stopped, and when it left
# no whole results file the tests run again, up to five times.
run_tests() { # results file, then the runner's own options
  for try in 1 2 3 4 5; do
    rm -f "$1"
    setsid xvfb-run -a mono "$RUNNER" bin/CaldaTix.Tests.dll -noshadow -parallel none -xml "$@" > bin/Runner.log 2>&1 &
    local pid=$! waited=0
    while kill -0 $pid 2>/dev/null && [ $waited -lt 30 ]; do
      sleep 2; grep -q "Native Crash Reporting" bin/Runner.log && waited=$((waited + 2))
    done
    kill -9 -- -$pid 2>/dev/null
    wait $pid; echo "test runner exit code: $?"
    cat bin/Runner.log
    python3 -c "import sys, xml.etree.ElementTree as E; E.parse(sys.argv[1])" "$1" 2>/dev/null && return
    echo "no results from this run: the tests run again"
  done
}
# A test that fails is run once more on its own (some of the windows' message boxes are,
# rarely, not seen by the timer that closes them); it counts as failed when it fails again.
set +e
rm -f bin/TestResults.xml bin/Retry*.xml
run_tests bin/TestResults.xml
for t in $(python3 -c "
import xml.etree.ElementTree as ET
for t in ET.parse('bin/TestResults.xml').getroot().iter('test'):
    if t.get('result') == 'Fail': print(t.get('method') and t.get('type') + '.' + t.get('method') or t.get('name'))
" | sort -u); do
  echo "again: $t"
  run_tests "bin/Retry.$t.xml" -method "$t"
done
set -e
python3 - <<'PY'
import os, sys, xml.etree.ElementTree as ET
a = ET.parse('bin/TestResults.xml').getroot().find('assembly')
failed = int(a.get('failed')) + int(a.get('errors'))
# a retry with no failures forgives every case of its method (a theory runs all its cases again)
for t in a.iter('test'):
    f = 'bin/Retry.%s.%s.xml' % (t.get('type'), t.get('method'))
    if t.get('result') == 'Fail' and os.path.exists(f):
        r = ET.parse(f).getroot().find('assembly')
        if int(r.get('passed')) >= 1 and int(r.get('failed')) + int(r.get('errors')) == 0:
            failed -= 1
print('%d passed, %d failed' % (int(a.get('total')) - int(a.get('skipped')) - failed, failed))
sys.exit(1 if failed or int(a.get('total')) == 0 else 0)
PY
