#!/usr/bin/env bash
# Builds everything and runs the tests under Mono, with a virtual display for the windows.
set -eu
cd "$(dirname "$0")"
dotnet build DORRERO.slnx -nologo -v q
cd tests/DORRERO.Tests/bin/Debug/net48
set +e
# A window manager makes the windows raise Activated, as on a desktop.
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" bash -c \
  '(openbox >/dev/null 2>&1 &) ; sleep 1; mono xunit.console.exe DORRERO.Tests.dll -parallel none -noshadow -xml results.xml'
rc=$?
set -e
python3 - <<'PY' || true
import xml.etree.ElementTree as ET
a = ET.parse("results.xml").getroot().find("assembly")
t, f, e = int(a.get("total")), int(a.get("failed")), int(a.get("errors"))
print(f"{t - f - int(a.get('skipped'))} passed, {f + e} failed")
PY
exit $rc
