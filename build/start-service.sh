#!/usr/bin/env bash
# Starts the service (selneNorService) under mono-service in the background, from the output folder.
# Needs a build (build/test.sh or dotnet build). Stop it with build/stop-service.sh.
set -euo pipefail
out="$(cd "$(dirname "$0")/../out" && pwd)"
if [ -z "${DISPLAY:-}" ]; then            # Delay() calls Application.DoEvents, which needs a display
  export DISPLAY=:77
  pgrep -f "Xvfb :77" >/dev/null || { Xvfb :77 -nolisten tcp >/dev/null 2>&1 & echo $! >"$out/xvfb.pid"; sleep 1; }
fi
cp -u /usr/lib/mono/4.5/mono-service.exe "$out/"   # makes Application.StartupPath the output folder
[ -f "$out/service.lock" ] && kill -0 "$(cat "$out/service.lock")" 2>/dev/null && { echo "service already running"; exit 0; }
rm -f "$out/service.lock"
bash "$out/../stubs/alerts.sh" start            # the alert stand-ins the settings point at, if any
cd "$out"
MONO_IOMAP=all LD_PRELOAD="$out/libptyshim.so" nohup mono "$out/mono-service.exe" -l:"$out/service.lock" -d:"$out" selneNorService.exe >>"$out/service.log" 2>&1 &
for _ in $(seq 50); do [ -s "$out/service.lock" ] && break; sleep 0.2; done
echo "service started (pid $(cat "$out/service.lock" 2>/dev/null)); diagnosis in $out/SYSTEM_DIAGNOSIS/ServiceDiagnosis.xml"
