#!/usr/bin/env bash
# Builds BELLETIX and starts it under Mono (inside xvfb-run when there is no display).
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build BELLETIX/src/BELLETIX.vbproj -nologo -v q >/dev/null
if [ -n "${DISPLAY:-}" ]; then exec mono BELLETIX/src/bin/Debug/net48/BELLETIX.exe "$@"
else exec xvfb-run -a -s "-screen 0 1280x900x24" mono BELLETIX/src/bin/Debug/net48/BELLETIX.exe "$@"; fi
