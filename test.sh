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
set +e
HOME="$home" MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" \
  mono "$out/xunit.console.exe" "$out/Tests.dll" -parallel none -noappdomain -xml "$home/results.xml" "$@"
rc=$?
set -e
python3 - "$home/results.xml" <<'PY'
import sys, xml.etree.ElementTree as E
a = E.parse(sys.argv[1]).getroot().find("assembly")
print(f"{a.get('passed')} passed, {a.get('failed')} failed, {a.get('skipped')} skipped")
PY
exit $rc
