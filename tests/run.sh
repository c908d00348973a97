#!/usr/bin/env bash
# Builds the program, the stand-ins and the tests, then runs every test under Xvfb and mono.
# Prints "N passed, N failed" and exits non-zero when a test fails.
set -u
cd "$(dirname "$0")/AlsaLor.Tests"
dotnet build -nologo -v q -c Debug >/tmp/alsalor-build.log 2>&1 || { tail -40 /tmp/alsalor-build.log; exit 2; }
runner=$(ls -d ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
export MONO_IOMAP=all
rm -f results.xml
xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" bin/Debug/net48/AlsaLor.Tests.dll -nologo -noshadow -xml results.xml
rc=$?
if [ -f results.xml ]; then
  python3 - <<'PY'
import xml.etree.ElementTree as E
a=E.parse('results.xml').getroot().find('assembly')
p=int(a.get('passed',0)); f=int(a.get('failed',0))+int(a.get('errors',0))
print(f"{p} passed, {f} failed")
PY
else
  echo "0 passed, 1 failed"; rc=1
fi
exit $rc
