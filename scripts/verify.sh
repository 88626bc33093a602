#!/bin/bash
# Installs what is missing, builds, makes the tests' own database and runs the tests.
set -e
cd "$(dirname "$0")/.."
bash scripts/install.sh
bash db/setup.sh h0553mt_test --reset
dotnet build tests/H0553MT.Tests/H0553MT.Tests.vbproj -c Release -nologo -v q
cd tests/H0553MT.Tests/bin/Release/net48
set +e
MONO_IOMAP=all xvfb-run -a mono xunit.console.exe H0553MT.Tests.dll -parallel none -noappdomain -xml results.xml
RC=$?
python3 -c 'import xml.etree.ElementTree as E; a=E.parse("results.xml").getroot().find("assembly"); print(a.get("passed"), "passed,", int(a.get("failed")) + int(a.get("errors") or 0), "failed")'
exit $RC
