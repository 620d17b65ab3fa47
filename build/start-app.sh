#!/usr/bin/env bash
# Starts the program (InsightAcquisitionSystem10) from the output folder, in the foreground.
# Needs a build (build/test.sh or dotnet build) and an X display: the one in DISPLAY, else a
# virtual one (xvfb-run; watch it with e.g. x11vnc, or take screenshots). Login: admin / Admin@123.
set -euo pipefail
out="$(cd "$(dirname "$0")/../out" && pwd)"
[ -f "$out/Data/ITH_1_0/Config_DB.db" ] || { echo "no databases in $out/Data/ITH_1_0: build first"; exit 1; }
cd "$out"
if [ -n "${DISPLAY:-}" ]; then
  MONO_IOMAP=all LD_PRELOAD="$out/libptyshim.so" exec mono "$out/InsightAcquisitionSystem10.exe" "$@"
else
  MONO_IOMAP=all LD_PRELOAD="$out/libptyshim.so" exec xvfb-run -a -s "-screen 0 1280x900x24" mono "$out/InsightAcquisitionSystem10.exe" "$@"
fi
