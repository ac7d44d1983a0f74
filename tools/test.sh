#!/bin/bash
# Builds everything, starts MariaDB with the schema when none is running, runs the xunit tests
# under Mono in a virtual X display and prints "N passed, N failed".
set -e
ROOT="$(cd "$(dirname "$0")/.." && pwd)"
"$ROOT/tools/mariadb.sh"
dotnet build "$ROOT/stubs/Paa/Paa.vbproj" -nologo -v q -clp:ErrorsOnly
dotnet build "$ROOT/stubs/EstatisticaHost/EstatisticaHost.vbproj" -nologo -v q -clp:ErrorsOnly
dotnet build "$ROOT/tests/galnevexDashboard.Tests/galnevexDashboard.Tests.vbproj" -nologo -v q -clp:ErrorsOnly
RUNNER="$(ls "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)"
OUT="$ROOT/tests/galnevexDashboard.Tests/bin/results.xml"
set +e
xvfb-run -a mono "$RUNNER" "$ROOT/tests/galnevexDashboard.Tests/bin/Debug/net48/galnevexDashboard.Tests.dll" -noshadow -xml "$OUT" "$@"
code=$?
set -e
python3 - "$OUT" <<'PY'
import sys, xml.etree.ElementTree as ET
a = ET.parse(sys.argv[1]).getroot().find('assembly')
print(f"{a.get('passed')} passed, {int(a.get('failed')) + int(a.get('errors', 0))} failed")
PY
exit $code
