#!/usr/bin/env bash
# Builds the program and its tests, starts the private database (schema only, no sample rows) and the
# PDF printer, then runs the tests under Mono inside Xvfb. Ends with the line 'N passed, N failed'.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build tests/Lordaren.Tests/Lordaren.Tests.vbproj -c Release -v q -nologo
src/Database/db.sh
stubs/printer.sh
export MONO_IOMAP=all LANG=fr_FR.ISO-8859-1
unset LC_ALL
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
result=$(mktemp --suffix=.xml)
status=0
xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" tests/Lordaren.Tests/bin/Release/net48/Lordaren.Tests.dll \
  -noshadow -parallel none -xml "$result" "$@" || status=$?
python3 - "$result" <<'PY'
import sys, xml.etree.ElementTree as ET
a = ET.parse(sys.argv[1]).getroot().find("assembly")
print(f"{a.get('passed')} passed, {int(a.get('failed')) + int(a.get('errors', 0))} failed")
PY
exit $status
