#!/usr/bin/env bash
# Builds the tests and runs them with the xunit console runner under mono against the started site.
# Prints "N passed, N failed" last; exits non-zero on a failure.
cd "$(dirname "$0")"
dotnet build Tests.vbproj -nologo -v quiet >build.log 2>&1 || { cat build.log; echo "0 passed, 1 failed"; exit 1; }
runner="$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
mono "$runner" bin/Tests.dll -noshadow -nologo -xml bin/results.xml
status=$?
python3 - <<'PY'
import xml.etree.ElementTree as ET
a = ET.parse('bin/results.xml').getroot().find('assembly')
print(f"{a.get('passed')} passed, {int(a.get('failed')) + int(a.get('errors', 0))} failed")
PY
exit $status
