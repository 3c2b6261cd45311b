#!/usr/bin/env bash
# Builds the program and its tests and runs every test under Mono on a virtual display, one at a time, each test
# class in a process of its own (at most 10 minutes). Arguments go to the xunit runner, e.g. -class LorleLin.Tests.DataTests.
# Ends with the line "N passed, N failed"; exits non-zero when a test fails.
cd "$(dirname "$0")/.." || exit 1
dotnet build tests/LorleLin.Tests.vbproj -nologo -v q -clp:ErrorsOnly || exit 1
. tools/env.sh
out=tests/bin/Debug/net48
rm -f "$out"/results-*.xml
if [ $# -gt 0 ]; then runs=(one); else runs=($(sed -n 's/^Public Class \([A-Za-z0-9_]*Tests\)$/\1/p' tests/*.vb)); fi
export out
xvfb-run -a -s '-screen 0 1280x1024x24' bash -c '
  run=$1; shift
  for c in $run; do
    if [ "$c" = one ]; then args=("$@"); else args=(-class "LorleLin.Tests.$c"); fi
    timeout 600 mono "$out/xunit.console.exe" "$out/LorleLin.Tests.dll" -noappdomain -parallel none -noshadow \
      -xml "$out/results-$c.xml" "${args[@]}" || [ -f "$out/results-$c.xml" ] || echo "$c: no result (hung or crashed)"
  done' _ "${runs[*]}" "$@"
python3 - "$out" ${runs[@]} <<'PY'
import sys, os, xml.etree.ElementTree as ET
out, runs = sys.argv[1], sys.argv[2:]
t = f = s = 0
for c in runs:
    try:
        a = ET.parse(os.path.join(out, f"results-{c}.xml")).getroot().find('assembly')
        t += int(a.get('total', 0)); f += int(a.get('failed', 0)) + int(a.get('errors', 0)); s += int(a.get('skipped', 0))
    except Exception:
        f += 1
print(f"{t - f - s if t >= f + s else 0} passed, {f} failed" + (f", {s} skipped" if s else ""))
sys.exit(1 if f or t == 0 else 0)
PY
