#!/bin/bash
# Builds every part of the default build (BELDETOR.sln) and runs all tests under Mono.
set -euo pipefail
cd "$(dirname "$0")"
# MONO_IOMAP=all is set per program (see README): the C# tests use drive-letter paths, which it breaks.
# The programs and their tests run with a unit's regional settings: es-MX culture (Mono reads LANG
# itself), Mexico City time; set per program, as the system may lack the es_MX locale.
unidad=(env LANG=es_MX.UTF-8 TZ=America/Mexico_City)
dotnet build BELDETOR.sln -c Debug -nologo -v q -clp:ErrorsOnly
# The stand-ins the tests use: SQL Server over PostgreSQL (127.0.0.1,1433) with a fresh bdsiag.
[ -f /tmp/sqlstandin.pid ] && kill "$(cat /tmp/sqlstandin.pid)" 2>/dev/null || true
bash stubs/SqlServer/start.sh
bash database/create.sh >/dev/null
# The central services stand-in (127.0.0.1:8090), fresh from its seed.
[ -f /tmp/centralstandin.pid ] && kill "$(cat /tmp/centralstandin.pid)" 2>/dev/null && sleep 1 || true
rm -rf stubs/CentralServices/bin/Debug/store
nohup "${unidad[@]}" mono stubs/CentralServices/bin/Debug/CentralServices.exe >/tmp/centralstandin.log 2>&1 &
echo $! >/tmp/centralstandin.pid
for _ in $(seq 1 60); do (exec 3<>/dev/tcp/127.0.0.1/8090) 2>/dev/null && break; sleep 0.5; done
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
status=0
rm -f tests/*/bin/Debug/*.results.xml
# C# tests: drive-letter paths (SetupBELDETOR) need MONO_IOMAP off.
"${unidad[@]}" timeout -k 10 1200 xvfb-run -a mono "$runner" tests/CSharp.Tests/bin/Debug/CSharp.Tests.dll -parallel none -noshadow \
  -xml tests/CSharp.Tests/bin/Debug/CSharp.Tests.results.xml || status=1
# VB tests: the forms build paths with backslashes (MONO_IOMAP=all) and read conn.xml beside the
# entry assembly, so the runner runs from the test folder in the default app domain.
if [ -f tests/VB.Tests/bin/Debug/VB.Tests.dll ]; then
  # A fresh bdsiag again: the C# tests leave their children, tutors and rooms behind.
  bash database/create.sh >/dev/null
  cp "$(dirname "$runner")"/* tests/VB.Tests/bin/Debug/
  # The Framework's loggers write to C:\BELDETOR*Log, which MONO_IOMAP maps to C:/… in the current folder.
  mkdir -p tests/VB.Tests/bin/Debug/C:/BELDETORLog tests/VB.Tests/bin/Debug/C:/BELDETORTramiteLog tests/VB.Tests/bin/Debug/C:/BELDETORRecGuardLog
  # libgdiplus now and then frees a font twice (a native abort, no results file): with no crash
  # report (MONO_DEBUG) the runner ends at once, and the suite runs once more on a fresh database.
  for attempt in 1 2; do
    (cd tests/VB.Tests/bin/Debug && MONO_IOMAP=all MONO_DEBUG=no-gdb-backtrace "${unidad[@]}" timeout -k 10 1200 xvfb-run -a mono xunit.console.exe \
      VB.Tests.dll -parallel none -noshadow -appdomains denied -xml VB.Tests.results.xml) && vb=0 || vb=1
    [ -f tests/VB.Tests/bin/Debug/VB.Tests.results.xml ] && break
    bash database/create.sh >/dev/null
  done
  [ "$vb" = 0 ] || status=1
fi
python3 - <<'PY'
import glob, xml.etree.ElementTree as E
p = f = s = 0
for x in glob.glob("tests/*/bin/Debug/*.results.xml"):
    for a in E.parse(x).getroot().iter("assembly"):
        p += int(a.get("passed")); f += int(a.get("failed")); s += int(a.get("skipped"))
print(f"{p} passed, {f} failed, {s} skipped")
PY
exit $status
