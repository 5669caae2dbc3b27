#!/usr/bin/env bash
# Builds everything (both programs, stubs/, tests/) and runs the tests under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build tests/Tests.vbproj -nologo -v q -clp:ErrorsOnly
out=tests/bin/Debug/net48
# The runner sits beside the programs, so their Application.StartupPath is the folder that holds both. The tests
# run in the runner's own domain (an unloaded domain's window finalizers can stall Mono), so it takes their config.
cp -n ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/* "$out/"
cp "$out/Tests.dll.config" "$out/xunit.console.exe.config"
home=$(mktemp -d)
results="$home/results.xml"
# Under a window manager, as the README's start: Mono maps, unmaps and activates windows as on a desktop (it is
# started again if it could not open the display). A test is named as it starts and ends; the whole run is bounded,
# so a hang ends as a failure.
set +e
HOME="$home" MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" sh -c 'for try in 1 2 3; do
    matchbox-window-manager -use_titlebar no &
    timeout 30 sh -c "until xprop -root _NET_SUPPORTING_WM_CHECK | grep -q window; do sleep 0.2; done" 2>/dev/null && break
  done
  timeout -s QUIT -k 30 2700 mono "$0" "$@"' "$out/xunit.console.exe" "$out/Tests.dll" -parallel none -noappdomain \
  -verbose -xml "$results" "$@" &
run=$!
# Mono can crash in libgdiplus while it finalizes at exit, after the results are written, and then hang: once they
# are written, the runner gets a minute to end. The results decide.
until [ -s "$results" ] || ! kill -0 $run 2>/dev/null; do sleep 1; done
timeout 60 tail --pid=$run -f /dev/null || pkill -KILL -f "^mono $out/xunit.console.exe"
wait $run
set -e
[ -s "$results" ] || { echo "the test runner ended without results"; exit 1; }
python3 - "$results" <<'PY'
import sys, xml.etree.ElementTree as E
a = E.parse(sys.argv[1]).getroot().find("assembly")
for t in a.iter("test"):  # the failures again at the end, where a shortened log still shows them
    if t.get("result") == "Fail":
        print("FAILED", t.get("name"), (t.findtext("failure/message") or "").strip().partition("\n")[0][:300])
print(f"{a.get('passed')} passed, {a.get('failed')} failed, {a.get('skipped')} skipped")
sys.exit(1 if int(a.get("failed")) or int(a.get("errors", "0")) or a.get("total") == "0" else 0)
PY
