#!/usr/bin/env bash
# Stops the service started by build/start-service.sh (OnStop runs on SIGTERM), and the virtual display it started.
out="$(cd "$(dirname "$0")/../out" && pwd)"
if [ -s "$out/service.lock" ]; then
  pid=$(cat "$out/service.lock"); kill "$pid" 2>/dev/null
  for _ in $(seq 50); do kill -0 "$pid" 2>/dev/null || break; sleep 0.2; done
  rm -f "$out/service.lock"; echo "service stopped"
fi
[ -s "$out/xvfb.pid" ] && kill "$(cat "$out/xvfb.pid")" 2>/dev/null; rm -f "$out/xvfb.pid"
bash "$out/../stubs/alerts.sh" stop
