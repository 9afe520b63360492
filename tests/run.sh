#!/bin/bash
# Builds the program, its stand-ins and the tests, then runs the tests under Mono (xunit console runner).
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/SaisieFeuilleHand.Tests.vbproj -nologo -v q -clp:ErrorsOnly
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
out=tests/bin/Debug/net48
rc=0
n=91
while [ -e /tmp/.X11-unix/X$n ] || [ -e /tmp/.X$n-lock ]; do n=$((n + 1)); done
Xvfb :$n -screen 0 1600x1000x24 -nolisten tcp >/dev/null 2>&1 &
xvfb=$!
sleep 1
(cd "$out" && DISPLAY=:$n LANG=fr_FR.UTF-8 LC_ALL=fr_FR.UTF-8 timeout 1800 mono "$runner" SaisieFeuilleHand.Tests.dll -parallel none -xml results.xml) || rc=$?
kill $xvfb 2>/dev/null || true
python3 - "$out/results.xml" <<'PY'
import sys, xml.etree.ElementTree as E
a = E.parse(sys.argv[1]).getroot().find("assembly")
print(f"{a.get('passed')} passed, {int(a.get('failed')) + int(a.get('errors', 0))} failed, {a.get('skipped')} skipped")
PY
exit $rc
