#!/usr/bin/env bash
# Builds every part and runs all tests under Mono (inside xvfb-run when there is no display).
# Arguments are passed on to the xunit console runner (e.g. -method or -class to pick tests).
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build tests/Tests.vbproj -nologo -v q
# The runner is copied next to the tests so that the program's own folder (My.Application.Info.DirectoryPath,
# taken from the entry assembly) is the one that holds BELLETIX.exe, OEM\ and Database\.
cp ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit* tests/bin/Debug/net48/
runner=tests/bin/Debug/net48/xunit.console.exe
run() { if [ -n "${DISPLAY:-}" ]; then "$@"; else xvfb-run -a "$@"; fi; }
rc=0
# A fresh home for the run: Mono's file dialogs keep their last folder there and fall back to
# ~/Desktop, and the program's user settings are written there.
home=$(mktemp -d); mkdir -p "$home/Desktop"
HOME=$home run mono --debug "$runner" tests/bin/Debug/net48/Tests.dll -parallel none -noshadow -noappdomain -xml tests/bin/results.xml "$@" || rc=$?
python3 - <<'PY' || true
import xml.etree.ElementTree as E
a = E.parse('tests/bin/results.xml').getroot().find('assembly')
n = lambda k: int(a.get(k) or 0)
print(f"{n('total') - n('failed') - n('errors') - n('skipped')} passed, {n('failed') + n('errors')} failed, {n('skipped')} skipped")
PY
exit $rc
