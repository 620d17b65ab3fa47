#!/usr/bin/env bash
# Starts the stand-in devices (stubs/devices.sh start [settings]), then (re)starts the service so
# that it starts with the equipment they register.
set -euo pipefail
root="$(cd "$(dirname "$0")/.." && pwd)"
"$root/build/stop-service.sh" >/dev/null
"$root/stubs/devices.sh" start "$@"
"$root/build/start-service.sh"
