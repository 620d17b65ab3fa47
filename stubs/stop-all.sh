#!/usr/bin/env bash
# Stops the service and the stand-in devices started by stubs/start-all.sh.
root="$(cd "$(dirname "$0")/.." && pwd)"
"$root/build/stop-service.sh"; "$root/stubs/devices.sh" stop
