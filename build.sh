#!/bin/bash
# Builds every part that is in the build (CaldaTix.sln) into bin/ and runs the tests
# under Mono and Xvfb. The database tests use the MariaDB that ./db.sh starts.
set -e
cd "$(dirname "$0")"
dotnet build CaldaTix.slnx -nologo -v q -clp:ErrorsOnly
./db.sh
RUNNER="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
export MONO_IOMAP=all
set +e
rm -f bin/TestResults.xml
xvfb-run -a mono "$RUNNER" bin/CaldaTix.Tests.dll -noshadow -parallel none -xml bin/TestResults.xml
echo "test runner exit code: $?"
set -e
# Tests run one at a time: libgdiplus and fontconfig under Mono are not thread-safe.
# The results file decides: Mono may crash in native GUI code while the runner exits, after
# every result has been written.
python3 - <<'PY'
import sys, xml.etree.ElementTree as ET
a = ET.parse('bin/TestResults.xml').getroot().find('assembly')
failed = int(a.get('failed')) + int(a.get('errors'))
print('%s passed, %s failed' % (a.get('passed'), failed))
sys.exit(1 if failed or int(a.get('total')) == 0 else 0)
PY
