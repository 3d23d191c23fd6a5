#!/usr/bin/env bash
# Builds every project of Scientific.sln and runs every test project under tests/ on Mono.
# Ends with a line "N passed, N failed"; exits non-zero when the build or a test fails.
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build Scientific.sln -nologo -v q -clp:ErrorsOnly || { echo "0 passed, 0 failed (build failed)"; exit 1; }
runner="$(ls "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)"
mapfile -t dlls < <(ls tests/*/bin/Debug/*.Tests.dll)
xml="$(mktemp)"
xvfb=(); [ -z "${DISPLAY:-}" ] && xvfb=(xvfb-run -a)
timeout 1800 "${xvfb[@]}" mono "$runner" "${dlls[@]}" -parallel none -noappdomain -xml "$xml"
rc=$?
python3 - "$xml" "$rc" <<'PY'
import sys, xml.etree.ElementTree as ET
try:
    r = ET.parse(sys.argv[1]).getroot().findall("assembly")
    total = sum(int(a.get("total", 0)) for a in r)
    failed = sum(int(a.get("failed", 0)) + int(a.get("errors", 0)) for a in r)
    skipped = sum(int(a.get("skipped", 0)) for a in r)
except Exception:
    total, failed, skipped = 0, 1, 0
if int(sys.argv[2]) != 0 and failed == 0:
    failed = 1
print(f"{total - failed - skipped} passed, {failed} failed")
sys.exit(1 if failed else 0)
PY
