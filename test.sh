#!/usr/bin/env bash
# Builds everything, prepares the database, and runs the xunit tests under Mono and Xvfb, one at a
# time; ends with a line "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")"
dotnet build S07KhuyenMai.slnx -v q -nologo || exit 1
./setup-db.sh || exit 1
runner=$(ls -d ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
out=tests/bin/Debug/net48
export MONO_WINFORMS_XIM_STYLE=disabled
# Mono's System.Drawing can crash in a font finalizer as the tests' AppDomain unloads, and its crash
# reporter can then hang: each run has a time limit, and a run that writes no results is run again.
for try in 1 2 3; do
  rm -f "$out/results.xml"
  timeout -k 10 900 xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" "$out/S07KhuyenMai.Tests.dll" -parallel none -xml "$out/results.xml"
  grep -qs "</assemblies>" "$out/results.xml" && break
  echo "test.sh: run $try wrote no results"
done
python3 - "$out/results.xml" <<'PY'
import sys, xml.etree.ElementTree as ET
try:
    tests = ET.parse(sys.argv[1]).getroot().iter("test")
    results = [t.get("result") for t in tests]
except Exception:
    results = []
passed, failed = results.count("Pass"), len(results) - results.count("Pass") - results.count("Skip")
print(f"{passed} passed, {failed} failed")
sys.exit(0 if passed and not failed else 1)
PY
