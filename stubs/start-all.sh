#!/usr/bin/env bash
# Starts the stand-in devices (stubs/devices.sh start [settings]) and then the service, with the pty
# shim preloaded so that Mono's SerialPort can open the pseudo-terminal out/COM<port>.
set -euo pipefail
root="$(cd "$(dirname "$0")/.." && pwd)"
"$root/build/stop-service.sh" >/dev/null
"$root/stubs/devices.sh" start "$@"
LD_PRELOAD="$root/out/libptyshim.so" "$root/build/start-service.sh"
