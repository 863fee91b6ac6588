#!/usr/bin/env bash
# Builds every project of the suite (Gravity.slnx) and runs the tests under Mono.
#   bash build.sh            build, then test
#   bash build.sh --no-test  build only
set -euo pipefail
cd "$(dirname "$0")"
dotnet build Gravity.slnx -nologo -v q -clp:ErrorsOnly
[ "${1:-}" = "--no-test" ] && exit 0

export MONO_IOMAP=all
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
results=bin/Tests/results.xml
status=0
xvfb-run -a mono "$runner" bin/Tests/Gravity.Tests.dll -noshadow -parallel none -xml "$results" || status=$?
python3 - "$results" <<'PY'
import sys, xml.etree.ElementTree as ET
a = ET.parse(sys.argv[1]).getroot().find("assembly")
print(f"{a.get('passed')} passed, {a.get('failed')} failed, {a.get('skipped')} skipped")
PY
exit $status
