#!/usr/bin/env bash
# Stops the service and the stand-in devices started by stubs/start-all.sh.
root="$(cd "$(dirname "$0")/.." && pwd)"
bash "$root/build/stop-service.sh"; bash "$root/stubs/devices.sh" stop
