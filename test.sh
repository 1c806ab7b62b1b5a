#!/usr/bin/env bash
# Builds everything and runs the tests under Mono, with a virtual display for the windows.
set -eu
cd "$(dirname "$0")"
dotnet build DORRERO.slnx -nologo -v q
cd tests/DORRERO.Tests/bin/Debug/net48
set +e
# A window manager makes the windows raise Activated, as on a desktop.
# A run that hangs (a window waiting on the display) is ended after 20 minutes and tried once more.
for try in 1 2; do
  MONO_IOMAP=all timeout 1200 xvfb-run -a -s "-screen 0 1280x1024x24" bash -c \
    '(openbox >/dev/null 2>&1 &) ; sleep 1; mono xunit.console.exe DORRERO.Tests.dll -parallel none -noshadow -xml results.xml'
  rc=$?
  [ $rc -eq 124 ] || break
done
set -e
python3 - <<'PY' || true
import xml.etree.ElementTree as ET
a = ET.parse("results.xml").getroot().find("assembly")
t, f, e = int(a.get("total")), int(a.get("failed")), int(a.get("errors"))
print(f"{t - f - int(a.get('skipped'))} passed, {f + e} failed")
PY
exit $rc
