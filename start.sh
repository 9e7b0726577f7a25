#!/usr/bin/env bash
# The start command: builds the program, puts in place what its installer would, starts Xvfb when
# there is no display, and runs the program under Mono. Arguments are handed on (e.g. -ui).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src -c Release -v quiet -nologo
# All-users data folder (CommonApplicationData under Mono is /usr/share).
common="/usr/share/Velnevex Computer/S-Ultra PDF Extractor"
mkdir -p "$common"
[ -f "$common/Config-All.xdta" ] || cp src/Config-All.xdta "$common/"
# The image converter stand-in and its settings, under Common Files (an empty path under Mono).
mkdir -p "/Velnevex Computer/System"
cp stubs/SI.dll stubs/i_view32.ini "/Velnevex Computer/System/"
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  export DISPLAY=:99
  sleep 1
fi
MONO_IOMAP=all exec mono src/bin/Release/net48/PdfExtractor.exe "$@"
