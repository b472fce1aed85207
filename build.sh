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
xvfb-run -a mono "$RUNNER" bin/CaldaTix.Tests.dll -noshadow -xml bin/TestResults.xml
rc=$?
set -e
python3 - <<'PY'
import xml.etree.ElementTree as ET
a = ET.parse('bin/TestResults.xml').getroot().find('assembly')
print('%s passed, %s failed' % (a.get('passed'), int(a.get('failed')) + int(a.get('errors'))))
PY
exit $rc
