#!/usr/bin/env bash
# Builds the program and its tests and runs every test under Mono on a virtual display, one at a time.
# Ends with the line "N passed, N failed"; exits non-zero when a test fails.
cd "$(dirname "$0")/.." || exit 1
dotnet build tests/LorleLin.Tests.vbproj -nologo -v q -clp:ErrorsOnly || exit 1
. tools/env.sh
out=tests/bin/Debug/net48
timeout 3000 xvfb-run -a -s '-screen 0 1280x1024x24' mono "$out/xunit.console.exe" "$out/LorleLin.Tests.dll" \
  -noappdomain -parallel none -noshadow -xml "$out/results.xml" "$@" | tee "$out/results.txt"
python3 - "$out/results.xml" <<'PY'
import sys, xml.etree.ElementTree as ET
try:
    a = ET.parse(sys.argv[1]).getroot().find('assembly')
    t, f, e, s = (int(a.get(k, 0)) for k in ('total', 'failed', 'errors', 'skipped'))
except Exception:
    t = f = e = s = 0; f = 1
print(f"{t - f - e - s} passed, {f + e} failed" + (f", {s} skipped" if s else ""))
sys.exit(1 if f + e or t == 0 else 0)
PY
