#!/usr/bin/env bash
# Starts the stand-in devices (stubs/devices.sh start [settings]), then (re)starts the service so
# that it starts with the equipment they register.
set -euo pipefail
root="$(cd "$(dirname "$0")/.." && pwd)"
bash "$root/stubs/devices.sh" start "$@"
bash "$root/build/stop-service.sh" >/dev/null
bash "$root/build/start-service.sh"
