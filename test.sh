#!/bin/bash
# Builds every part of the default build (BELDETOR.sln) and runs all tests under Mono.
set -euo pipefail
cd "$(dirname "$0")"
# MONO_IOMAP=all is set per program (see README): the C# tests use drive-letter paths, which it breaks.
dotnet build BELDETOR.sln -c Debug -nologo -v q -clp:ErrorsOnly
# The stand-ins the tests use: SQL Server over PostgreSQL (127.0.0.1,1433) with a fresh bdsiag.
[ -f /tmp/sqlstandin.pid ] && kill "$(cat /tmp/sqlstandin.pid)" 2>/dev/null || true
bash stubs/SqlServer/start.sh
bash database/create.sh >/dev/null
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
status=0
for dll in tests/CSharp.Tests/bin/Debug/CSharp.Tests.dll tests/VB.Tests/bin/Debug/VB.Tests.dll; do
  [ -f "$dll" ] || continue
  xvfb-run -a mono "$runner" "$dll" -parallel none -noshadow -xml "${dll%.dll}.results.xml" || status=1
done
python3 - <<'PY'
import glob, xml.etree.ElementTree as E
p = f = s = 0
for x in glob.glob("tests/*/bin/Debug/*.results.xml"):
    for a in E.parse(x).getroot().iter("assembly"):
        p += int(a.get("passed")); f += int(a.get("failed")); s += int(a.get("skipped"))
print(f"{p} passed, {f} failed, {s} skipped")
PY
exit $status
