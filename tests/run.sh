#!/bin/bash
# Builds the program, its stand-ins and the tests, then runs the tests under Mono (xunit console runner).
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/SaisieFeuilleHand.Tests.vbproj -nologo -v q -clp:ErrorsOnly
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
out=tests/bin/Debug/net48
rc=0
(cd "$out" && LANG=fr_FR.UTF-8 LC_ALL=fr_FR.UTF-8 xvfb-run -a mono "$runner" SaisieFeuilleHand.Tests.dll -noappdomain -parallel none -xml results.xml) || rc=$?
python3 - "$out/results.xml" <<'PY'
import sys, xml.etree.ElementTree as E
a = E.parse(sys.argv[1]).getroot().find("assembly")
print(f"{a.get('passed')} passed, {int(a.get('failed')) + int(a.get('errors', 0))} failed, {a.get('skipped')} skipped")
PY
exit $rc
